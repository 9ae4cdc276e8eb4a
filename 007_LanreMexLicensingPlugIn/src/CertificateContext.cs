using System;
using System.Configuration;
using QuaviTia.CYDEVIA.SLS.Core;

namespace LanreMex.Licensing.PlugIn
{
	/// <summary>
	/// Implements the ICertificatePlugin interface of the licensing library
	/// </summary>
	internal class CertificateContext : ICertificatePlugin
	{
        private const string SOURCEID_KEY = "CyraliaLicencingSourceID";
        private const string SOURCEID_DEFAULT = "QuaviTia.MMD";
        private const string SOURCEVERSION_KEY = "CyraliaLicencingSourceVersion";
        private const string SOURCEVERSION_DEFAULT = "1";

        /// <summary>
		/// Gets the SourceId
		/// </summary>
		/// <returns>A string held in the app.config or default value</returns>
        public String GetSourceId()
        {
            // A missing key gives null and falls back to the default, but a key present with an
            // empty value is returned as it is.
            var s = ConfigurationManager.AppSettings[SOURCEID_KEY];
            if (s != null)
            {
                return s.ToString();
            }
            return SOURCEID_DEFAULT;
		}

        /// <summary>
		/// Gets the SourceVersion
		/// </summary>
		/// <returns>A string held in the app.config or default value</returns>
        public String GetSourceVersion()
        {
            // As with the source id, only a missing key uses the default.
            var s = ConfigurationManager.AppSettings[SOURCEVERSION_KEY];
            if (s != null)
            {
                return s.ToString();
            }
            return SOURCEVERSION_DEFAULT;
        }

        /// <summary>
		/// Gets the Licensing service SSL certificate
		/// </summary>
		/// <returns>The X509Certificate2</returns>
        public System.Security.Cryptography.X509Certificates.X509Certificate2 GetSSLCertificate()
        {            
            // A new strategy is made on each call, but the certificate is cached in a static
            // field, so the resource is loaded on the first call and reused afterwards.
            return new SSLCertificateStrategy().GetCertificate();
        }

        /// <summary>
		/// Returns the URL of the Licensing web service
		/// </summary>
		/// <returns>A string containing the URL</returns>
        public string GetServiceURL()
        {
			return Settings.ServiceURL;
        }

        /// <summary>
		/// Gets the X509Certificate2 based on the environment
		/// </summary>
		/// <returns>The certificate as an X509Certificate2</returns>
        public System.Security.Cryptography.X509Certificates.X509Certificate2 GetSignatureCertificate()
        {
            // The strategy is created on each call, but its static cache means the certificate is
            // imported only once.
            return new SignatureCertificateStrategy().GetCertificate();
        }
    }
}
