using System.Security.Cryptography.X509Certificates;

namespace QuaviTia.CYDEVIA.SLS.Core
{
    /// <summary>
    /// The certificates and service URL of the plug-in chosen for the configured source.
    /// </summary>
    public interface ICertificateService
    {
        string GetServiceURL();
        X509Certificate2 GetSSLCertificate();
        X509Certificate2 GetSignatureCertificate();
        bool IsValid();
    }
}
