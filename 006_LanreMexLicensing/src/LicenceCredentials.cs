/*
 * Holds the account number and serial number pair that LicenceFile reads and writes and that
 * LicensingHelper checks before contacting the licensing service.
 */
namespace LanreMex.Licensing
{
    /// <summary>
    /// Provides customer licence credential properties.
    /// </summary>
    public class LicenceCredentials
    {
        public string AccountNumber { get; set; }
        public string SerialNumber { get; set; }

        public LicenceCredentials()
        {
        }

        public LicenceCredentials(string accountNumber, string softwareSerialNumber)
        {
            AccountNumber = accountNumber;
            SerialNumber = softwareSerialNumber;
        }
    }
}
