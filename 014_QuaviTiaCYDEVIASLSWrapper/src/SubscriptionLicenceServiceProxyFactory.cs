/*
 * Creates the web service proxy on first request and caches it, so a factory instance hands out
 * one shared proxy. That proxy is set up with the service URL and the SSL client certificate from
 * the certificate service, a timeout and the system default web proxy.
 */
using log4net;
using System;
using QuaviTia.CYDEVIA.SLS.Core;

namespace QuaviTia.CYDEVIA.SLS.Wrapper
{
    internal class SubscriptionLicenceServiceProxyFactory : ISubscriptionLicenceServiceProxyFactory
    {
        private static readonly ILog _log = LogManager.GetLogger(typeof(SubscriptionLicenceServiceProxyFactory));

        private ICertificateService _certificateService;

        private SubscriptionLicenceServiceProxy _service;

        internal SubscriptionLicenceServiceProxyFactory(ICertificateService certificateService)
        {
            _certificateService = certificateService;
        }

        public SubscriptionLicenceServiceProxy CreateSubscriptionLicenceServiceProxy()
        {
            string funcName = "CreateSubscriptionLicenceServiceProxy";
            _log.Debug(String.Format("Entering {0}", funcName));

            // Only the first call builds and configures the proxy. Later calls return the cached
            // instance without asking the certificate service again.
            if (_service == null)
            {
                _service = new SubscriptionLicenceServiceProxy();
                _service.Url = _certificateService.GetServiceURL();
                _service.ClientCertificates.Add(_certificateService.GetSSLCertificate());

                // The timeout is in milliseconds, so 30000 means 30 seconds.
                _service.Timeout = 30000;

                _service.Proxy = System.Net.WebRequest.DefaultWebProxy;

                _log.Info(String.Format("{0} - Web service URL = {1}", funcName, _service.Url));
            }

            _log.Debug(String.Format("Leaving  {0}", funcName));
            return _service;
        }

    }
}
