using log4net;
using log4net.Config;
using QuaviTia.CYDEVIA.SLS.Core;
using QuaviTia.CYDEVIA.SLS.Infrastructure.Services;
using QuaviTia.CYDEVIA.SLS.Wrapper;
using System;
using System.IO;
using System.Runtime.InteropServices;
using System.Text;

namespace QuaviTia.CYDEVIA.SLS.Infrastructure
{
    [Guid("F0C09BFA-E6A3-4026-B03A-0E094195A504")]
    [ClassInterface(ClassInterfaceType.AutoDispatch)]
    public class SubscriptionLicensingServiceFactory : ISubscriptionLicensingServiceFactory
    {
        private static readonly ILog _log = LogManager.GetLogger(typeof(SubscriptionLicensingServiceFactory));

        /// <summary>
        /// Returns null instead of throwing when no matching certificate plugin is found or when
        /// any step fails; the reason goes only to the log.
        /// </summary>
        public ISubscriptionLicensingService GetSubscriptionLicensingService(ISLSConfig config)
        {
            ISubscriptionLicensingService subscriptionLicensingService = null;

            try
            {
                // Log4Net configuration can be slow so only configure if we need to
                // This sets up logging based on a monolithic log config file (overriding any existing logging
                // configuration already loaded)
                ConfigureLogger(config);

                // Setup the Certificate service first
                ICertificateService certificateService = new CertificateService(config);
                // Every later service relies on the plugin's certificates and URL, so nothing is
                // built without a matching plugin.
                if (certificateService.IsValid())
                {
                    // get our device descriptor and pass this to the next service instantiation for DI
                    IDeviceService deviceService = new DeviceService();
                    DeviceDescriptor deviceDescriptor = deviceService.GetDeviceDescriptor();

                    // Setup the document validator to be used for server and cached request/responses
                    IDocumentValidator documentValidator = new DocumentValidator(certificateService, deviceDescriptor);

                    // Setup the software model object and entitlements
                    ISoftwareFactory softwareFactory = new SoftwareFactory();
                    IDocumentFactory documentFactory = new DocumentFactory();
                    IEntitlementFactory entitlementFactory = new EntitlementFactory();

                    IBase64EncodingHelper base64EncodingHelper = new Base64EncodingHelper();

                    // Setup the service proxy and subscription licence service wrapper
                    IEntitlementRequestFactory entitlementRequestFactory = new EntitlementRequestFactory(config, certificateService);
                    ISubscriptionLicenceServiceProxyFactory subscriptionLicenceServiceProxyFactory = new SubscriptionLicenceServiceProxyFactory(certificateService);

                    SubscriptionLicenceServiceProxy subscriptionLicensingServiceProxy = subscriptionLicenceServiceProxyFactory.CreateSubscriptionLicenceServiceProxy();
                    // The timeout is taken from the config, in milliseconds.
                    subscriptionLicensingServiceProxy.Timeout = config.ServiceTimeoutMilliSecs;

                    ISubscriptionLicenceServiceWrapper subscriptionLicenceServiceWrapper = new SubscriptionLicenceServiceWrapper(subscriptionLicensingServiceProxy, base64EncodingHelper);

                    // create and wire up the software registrar
                    ISoftwareRegistrar softwareRegistrar = new SoftwareRegistrar(deviceDescriptor, subscriptionLicenceServiceWrapper, config);
                    
                    // create and wire up the software repository
                    ISoftwareRepository softwareRepository = new SoftwareRepository(config, deviceDescriptor, softwareRegistrar, documentValidator, softwareFactory, documentFactory, entitlementFactory, entitlementRequestFactory);

                    // create and wire up the SubscriptionLicensingServices
                    subscriptionLicensingService = new SubscriptionLicensingService(softwareRepository, softwareRegistrar);
                }
                else
                {
                    _log.Fatal("Failed to find a valid certificate plugin.");
                }
            }
            catch (Exception ex)
            {
                _log.Fatal("Failed to create the SubscriptionLicensingService. ", ex);
            }
            
            return subscriptionLicensingService;
        }

        private const string DEFAULT_CONFIG_FILENAME = "sls_logging.config";

        /// <summary>
        /// Does nothing when the file does not exist, leaving any existing log4net configuration in
        /// place.
        /// </summary>
        private void ConfigureLogger(ISLSConfig config)
        {
            // SLS Logging property overrides the default name
            string loggingConfigFile = config.LoggingConfigFile;

            // Default location is in the SLS repository
            if (string.IsNullOrEmpty(loggingConfigFile))
            {
                // Uses the repository path from the config, so a RepositoryPath override also
                // moves the default log config location.
                loggingConfigFile = Path.Combine(SoftwareRepository.GetRepositoryPath(config), DEFAULT_CONFIG_FILENAME);
            }

            // if there is a log config file, configure logging
            if (File.Exists(loggingConfigFile))
            {
                // configure logging
                XmlConfigurator.Configure(new FileInfo(loggingConfigFile));

                _log.Info("Initialising Licensing Service...");
                StringBuilder sb = new StringBuilder("Configuration options:");
                sb.AppendFormat("\n {0,40} : {1}", "SourceID", config.SourceID);
                sb.AppendFormat("\n {0,40} : {1}", "SourceVersion", config.SourceVersion);
                sb.AppendFormat("\n {0,40} : {1} milliseconds", "Service Timeout", config.ServiceTimeoutMilliSecs);

                if (!string.IsNullOrEmpty(config.Locale))
                {
                    sb.AppendFormat("\n {0,40} : {1}", "Locale", config.Locale);
                }

                // A port of -1 means no override, matching DEFAULT_PORT in CertificateService.
                if (config.Port != -1)
                {
                    sb.AppendFormat("\n {0,40} : {1}", "Port Number", config.Port);
                }

                if (!string.IsNullOrEmpty(config.RepositoryPath))
                {
                    sb.AppendFormat("\n {0,40} : {1}", "Override default Repository Folder", config.RepositoryPath);
                }

                if (!string.IsNullOrEmpty(config.LoggingConfigFile))
                {
                    sb.AppendFormat("\n {0,40} : {1}", "Override default Log Config", config.LoggingConfigFile);
                }

                _log.Info(sb.ToString());
            }
        }
    }

}
