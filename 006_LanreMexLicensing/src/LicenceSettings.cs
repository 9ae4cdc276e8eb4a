using LanreMex.Interfaces;
using System;
using System.Configuration;
using System.IO;
using System.Linq;

namespace LanreMex.Licensing
{
    /// <summary>
    /// Exposes constants used by the MTD Bridge utility products.
    /// </summary>
    public static class LicenceSettings
    {
        static readonly Logger _logger = Logger.CreateLogger(typeof(LicenceSettings));

        /// <summary>
        /// These fixed values identify this tool to the licensing service and are not read from
        /// config.
        /// </summary>
        const string LOCALE_DEFAULT = "en_GB";
        const string SOURCEID_DEFAULT = "QuaviTia.MMD";
        const string SOURCEVERSION_DEFAULT = "1";
        const string PRODUCT_ID_DEFAULT = "Sage 200";
        const string PRODUCT_VERSION_DEFAULT = "2011.00";

        const string SLS_SERVICETIMEOUT_KEY = "SlsServiceTimeOut";
        internal const string ENTITLEMENT_PROPERTY_KEY_TEL = "sage.telephone";
        internal const string ENTITLEMENT_PROPERTY_KEY_BUSINESSNAME = "sage.businessName";
        internal const string ENTITLEMENT_PROPERTY_KEY_POSTCODE = "sage.postcode";
        const string LANREMEX_SUBPATH = @"Sage\LanreMex";
        const string ENTITLEMENTS = "Entitlements";

        /// <summary>
        /// Gets the source id.
        /// </summary>
        /// <returns></returns>
        public static string GetSourceId()
        {
            return SOURCEID_DEFAULT;
        }

        /// <summary>
        /// Gets the source version.
        /// </summary>
        /// <returns></returns>
        public static string GetSourceVersion()
        {
            return SOURCEVERSION_DEFAULT;
        }

        /// <summary>
        /// Gets the locale.
        /// </summary>
        /// <returns></returns>
        public static string GetLocale()
        {
            return LOCALE_DEFAULT;
        }

        /// <summary>
        /// Gets the product id.
        /// </summary>
        /// <returns></returns>
        public static string GetProductID()
        {
            return PRODUCT_ID_DEFAULT;
        }

        /// <summary>
        /// Gets the product version.
        /// </summary>
        /// <returns></returns>
        public static string GetProductVersion()
        {
            return PRODUCT_VERSION_DEFAULT;
        }

        /// <summary>
        /// Gets the Sage MTD Bridge entitlement path.
        /// </summary>
        /// <returns>The custom entitlement path</returns>
        public static string GetEntitlementPath()
        {
            // Gives the local repository folder under LocalApplicationData, such as
            // ...\AppData\Local\Sage\LanreMex\Entitlements.
            return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), LANREMEX_SUBPATH, ENTITLEMENTS);
        }

        /// <summary>
        /// Gets the SLS server timeout parameter from the application config.
        /// </summary>
        /// <returns></returns>
        public static int GetServiceTimeOut()
        {
            object timeOutObj = ConfigurationManager.AppSettings[SLS_SERVICETIMEOUT_KEY];
            // -1 means "not configured"; the caller then leaves the service timeout at its
            // default.
            int serviceTimeout = -1;

            if (timeOutObj != null)
            {
                // An unparsable value makes TryParse write 0, not -1, so a bad setting becomes a
                // zero timeout.
                int.TryParse(timeOutObj.ToString(), out serviceTimeout);
            }

            return serviceTimeout;
        }

        /// <summary>
        /// Offsets a date by the number of days from today held in the application config under the given key.
        /// </summary>
        /// <param name="key"></param>
        /// <param name="original"></param>
        /// <returns></returns>
        internal static DateTime OffSetDateTime(string key, DateTime original)
        {
            // Without the key the original date is returned unchanged.
            DateTime result = original;
            object offsetObj = ConfigurationManager.AppSettings[key];

            if (offsetObj != null)
            {
                long offsetDays = 0;
                long.TryParse(offsetObj.ToString(), out offsetDays);
                // The offset counts from today, not from the original date: a value of 5 gives
                // today plus five days. An unparsable value gives today.
                result = DateTime.Today.AddDays(offsetDays);
            }

            return result;
        }
    }
}
