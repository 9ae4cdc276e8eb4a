/*
 * Builds the adapter name strings that the launchers pass to EngineLauncher. Versioned names are
 * formatted from a version number, and the default one uses Constants.MajorVersion. The Graph
 * Excel and Sdi connectivity names are fixed.
 */
namespace Sage.Accounts.Data.Exchange.Launcher
{
    static class Adapters
    {
        public static string DataExchangeAdapter
        {
            get { return Adapters.GetDataExchangeAdapter(Constants.MajorVersion); }
        }

        public static string GetDataExchangeAdapter(int version)
        {
            return string.Format("Sage.Accounts.Data.Exchange.Adapter.AppAdapter.V{0}", version);
        }


        public static string GetLegacyOfficeAdapter(int version)
        {
            // Version 23 gets the unsuffixed name, so GetLegacyOfficeAdapter(23) gives
            // ...AppAdapter while 24 gives ...AppAdapter.V24.
            if (version == 23)
            {
                return string.Format("Sage.Accounts.Office.Adapter.AppAdapter");
            }
            return string.Format("Sage.Accounts.Office.Adapter.AppAdapter.V{0}", version);
        }


        public static string GraphExcelAdapter
        {
            get { return "Sage.Data.Exchange.GraphExcelAPI"; }
        }

        public static string SdiAdapter
        {
            get { return "Sage.Data.Exchange.Sdi"; }
        }
    }
}
