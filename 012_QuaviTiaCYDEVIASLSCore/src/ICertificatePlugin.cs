using System.Security.Cryptography.X509Certificates;

namespace QuaviTia.CYDEVIA.SLS.Core
{
    /// <summary>
    /// Implemented by a host's plug-in assembly in the Plugin folder beside the SDK. It names the
    /// source (id and version) it serves, the licence service URL, the client certificate for that
    /// service and the certificate that signs the service's documents.
    /// </summary>
    public interface ICertificatePlugin
    {
        string GetSourceId();
        string GetSourceVersion();
        string GetServiceURL();
        X509Certificate2 GetSSLCertificate();
        X509Certificate2 GetSignatureCertificate();
    }
}
