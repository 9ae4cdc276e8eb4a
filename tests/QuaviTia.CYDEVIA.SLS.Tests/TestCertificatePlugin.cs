using System;
using System.Security.Cryptography.X509Certificates;
using QuaviTia.CYDEVIA.SLS.Core;

namespace QuaviTia.CYDEVIA.SLS.Tests
{
    /// <summary>
    /// The tests' certificate plug-in, found by the SDK in Plugin/ (a copy of this assembly). The
    /// SDK loads it on its own, so it takes the service URL and certificate files from the
    /// environment the tests set (see SdkEnvironment).
    /// </summary>
    public class TestCertificatePlugin : ICertificatePlugin
    {
        public const string SourceId = "QuaviTia.Tests";
        public const string SourceVersion = "1";
        public const string UrlVariable = "SLS_TEST_SERVICE_URL";
        public const string ClientFileVariable = "SLS_TEST_SSL_PFX";
        public const string ClientPasswordVariable = "SLS_TEST_SSL_PASSWORD";
        public const string SignatureFileVariable = "SLS_TEST_SIGNATURE_CER";

        public string GetSourceId()
        {
            return SourceId;
        }

        public string GetSourceVersion()
        {
            return SourceVersion;
        }

        public string GetServiceURL()
        {
            return Environment.GetEnvironmentVariable(UrlVariable);
        }

        public X509Certificate2 GetSSLCertificate()
        {
            return new X509Certificate2(Environment.GetEnvironmentVariable(ClientFileVariable),
                Environment.GetEnvironmentVariable(ClientPasswordVariable), X509KeyStorageFlags.Exportable);
        }

        public X509Certificate2 GetSignatureCertificate()
        {
            return new X509Certificate2(Environment.GetEnvironmentVariable(SignatureFileVariable));
        }
    }
}
