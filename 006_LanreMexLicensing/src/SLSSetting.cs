/*
 * Holds licensing service settings as plain mutable properties: locale, source id and version,
 * software version, entitlement path, customer and serial identifiers, and a millisecond timeout.
 */
namespace LanreMex.Licensing
{
    public class SLSSetting
    {
        public string LOCALE { get; set;}
        public string SoftwareSourceID { get; set;}
        public string SoftwareSourceVersion { get; set;}
        public string SoftwareVersion { get; set; }
        public string EntitlementPath { get; set;}
        public string CustomerIdentifier { get; set;}
        public string SoftwareSerialNumber { get; set;}
        public int SLSServiceTimeoutMilliSecs { get; set; }
    }
}
