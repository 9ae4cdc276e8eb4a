/*
 * Builds subscription licensing service objects through the library's factory, using the fixed
 * locale, source and repository values from LicenceSettings and its optional config timeout. Each
 * read of Instance creates a new service; LicensingHelper reads it once into a static field.
 */
using LanreMex.Interfaces;
using QuaviTia.CYDEVIA.SLS.Core;
using QuaviTia.CYDEVIA.SLS.Infrastructure;

namespace LanreMex.Licensing
{
    /// <summary>
    /// Provides creation of ISubscriptionLicensingService instances.
    /// </summary>
    public static class SubscriptionLicensingServiceManager
    {
        static readonly Logger _logger = Logger.CreateLogger(typeof(SubscriptionLicensingServiceManager));

        /// <summary>
        /// Returns a new instance of ISubscriptionLicensingService.
        /// </summary>
        public static ISubscriptionLicensingService Instance
        {
            get
            {
                return GetLicencingService();
            }
        }

        /// <summary>
        /// Gets the instance of ISubscriptionLicensingService.
        /// </summary>
        /// <returns></returns>
        private static ISubscriptionLicensingService GetLicencingService()
        {
            var slsConfig = new SLSConfig
            {
                Locale = LicenceSettings.GetLocale(),
                SourceID = LicenceSettings.GetSourceId(),
                SourceVersion = LicenceSettings.GetSourceVersion(),
                RepositoryPath = LicenceSettings.GetEntitlementPath()
            };

            int serviceTimeOut = LicenceSettings.GetServiceTimeOut();
            // GetServiceTimeOut gives -1 when the config key is absent, so the library default
            // stays; a present but non-numeric value parses to 0, which passes this check and sets
            // a zero timeout.
            if (serviceTimeOut >= 0)
            {
                slsConfig.ServiceTimeoutMilliSecs = serviceTimeOut;
            }

            var subscriptionLicenceServiceFactory = new SubscriptionLicensingServiceFactory();

            ISubscriptionLicensingService service = subscriptionLicenceServiceFactory.GetSubscriptionLicensingService(slsConfig);

            return service;
        }
    }
}
