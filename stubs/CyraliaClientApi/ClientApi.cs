// Stand-in for the accounting product's application-server client (outside code that can't be had
// here). The server's data is kept in an XML file named by the CYRALIA_DATA environment variable
// (default: CyraliaData.xml beside this library); the other client libraries read and write it
// through ClientData. Only the members the Cyralia adapter calls are public.
using System;
using System.IO;
using System.Runtime.CompilerServices;
using System.Xml.Linq;

[assembly: InternalsVisibleTo("Sage.Accounting.Financials")]

namespace Sage.MMS.SAA.Client
{
    public class AnalyticsTrackingConfig
    {
        public string InstallationType;
    }

    public static class SAAClientAPI
    {
        /// <summary>Describes this installation as recorded with the server's data.</summary>
        public static AnalyticsTrackingConfig GetTrackingConfiguration()
        {
            return new AnalyticsTrackingConfig { InstallationType = (string)ClientData.Load().Root.Attribute("InstallationType") };
        }
    }

    /// <summary>The server's data file.</summary>
    internal static class ClientData
    {
        internal static string FilePath
        {
            get
            {
                return Environment.GetEnvironmentVariable("CYRALIA_DATA")
                    ?? Path.Combine(Path.GetDirectoryName(typeof(ClientData).Assembly.Location), "CyraliaData.xml");
            }
        }

        internal static XDocument Load()
        {
            return XDocument.Load(FilePath);
        }

        internal static void Save(XDocument data)
        {
            data.Save(FilePath);
        }
    }
}
