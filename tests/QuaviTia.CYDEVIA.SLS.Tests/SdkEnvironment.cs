using System;
using System.IO;
using System.Security.Cryptography.X509Certificates;
using System.Security.Cryptography.Xml;
using System.Xml;
using LicenceService;
using QuaviTia.CYDEVIA.SLS.Core;
using QuaviTia.CYDEVIA.SLS.Infrastructure;
using Xunit;

namespace QuaviTia.CYDEVIA.SLS.Tests
{
    /// <summary>
    /// One test's surroundings: the licence service stand-in on 127.0.0.1, the plug-in pointed at
    /// it, and a fresh repository folder for the SDK's documents.
    /// </summary>
    internal sealed class SdkEnvironment : IDisposable
    {
        /// <summary>
        /// Name of the variable the SDK's connection check reads for the address it tries.
        /// </summary>
        public const string ConnectivityVariable = "SLS_CONNECTIVITY_CHECK_URL";

        public SdkEnvironment()
        {
            TestCertificates certificates = TestCertificates.Instance;
            // The certificates come from the per-process TestCertificates, so every environment
            // points at the same files.
            Environment.SetEnvironmentVariable(TestCertificatePlugin.ClientFileVariable, certificates.ClientFile);
            Environment.SetEnvironmentVariable(TestCertificatePlugin.ClientPasswordVariable, certificates.ClientPassword);
            // The signature variable gets the authority's certificate file, which holds the public
            // certificate only.
            Environment.SetEnvironmentVariable(TestCertificatePlugin.SignatureFileVariable, certificates.AuthorityFile);

            Service = LicenceServiceStandIn.Start();
            ServiceUrl = Service.Url;
            ConnectivityCheckUrl = Service.Url;

            // A new GUID per environment keeps tests from sharing repository contents. Only Folder
            // is created here; the repository path under it is left for the SDK.
            Folder = Path.Combine(Path.GetTempPath(), "sls-tests-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(Folder);
            Repository = Path.Combine(Folder, "repository");
        }

        public LicenceServiceStandIn Service { get; private set; }
        public string Folder { get; private set; }
        public string Repository { get; private set; }

        /// <summary>
        /// Write-only: the value goes straight into the environment variable the plug-in reads, so
        /// tests set it before CreateService, as they do.
        /// </summary>
        public string ServiceUrl
        {
            set { Environment.SetEnvironmentVariable(TestCertificatePlugin.UrlVariable, value); }
        }

        public string ConnectivityCheckUrl
        {
            set { Environment.SetEnvironmentVariable(ConnectivityVariable, value); }
        }

        public SLSConfig Config()
        {
            return new SLSConfig
            {
                SourceID = TestCertificatePlugin.SourceId,
                SourceVersion = TestCertificatePlugin.SourceVersion,
                RepositoryPath = Repository
            };
        }

        public ISubscriptionLicensingService CreateService()
        {
            return CreateService(Config());
        }

        public ISubscriptionLicensingService CreateService(SLSConfig config)
        {
            // The factory returns null when no plug-in matches the config's source, and the
            // assertion stops the test at that point.
            ISubscriptionLicensingService service = new SubscriptionLicensingServiceFactory().GetSubscriptionLicensingService(config);
            Assert.NotNull(service);
            return service;
        }

        /// <summary>Where the SDK keeps a customer's entitlement.</summary>
        public string EntitlementPath(string customerId)
        {
            // For example, customer "CUST-1001" gives
            // Repository/licences/QuaviTia.Tests_CUST-1001.xml.
            return Path.Combine(Repository, "licences", TestCertificatePlugin.SourceId + "_" + customerId + ".xml");
        }

        public string Write(string fileName, XmlDocument document)
        {
            // Files written here go into Folder, beside the repository rather than inside it.
            string path = Path.Combine(Folder, fileName);
            document.Save(path);
            return path;
        }

        public void Dispose()
        {
            // Only the two address variables are cleared. The certificate variables keep values
            // that are the same for every environment anyway.
            Service.Dispose();
            Environment.SetEnvironmentVariable(TestCertificatePlugin.UrlVariable, null);
            Environment.SetEnvironmentVariable(ConnectivityVariable, null);
            // A folder still in use when deleted only raises IOException, which is ignored so that
            // disposal completes.
            try { Directory.Delete(Folder, true); } catch (IOException) { }
        }

        /// <summary>
        /// An entitlement document as the service issues it (unsigned): one licence for the
        /// given serial number.
        /// </summary>
        public static XmlDocument Entitlement(string customerId, string serialNumber, string hardwareSignature, DateTime issued, DateTime expiry)
        {
            // The dates are written without a time zone. IssuedDate and ValidFrom both take
            // argument {1}, and ExpiryDate and ValidTo both take {2}.
            const string format = "yyyy-MM-ddTHH:mm:ss";
            // Whitespace is kept as loaded, so a later Sign digests exactly the text that will be
            // saved.
            var document = new XmlDocument { PreserveWhitespace = true };
            document.LoadXml(string.Format(
                "<SignedEntitlement><Entitlement><CustomerIdentifier>{0}</CustomerIdentifier><IssuedDate>{1}</IssuedDate>" +
                "<ExpiryDate>{2}</ExpiryDate><HardwareSignature>{3}</HardwareSignature><Software><SoftwareID>Test.Product</SoftwareID>" +
                "<SoftwareSerialNumber>{4}</SoftwareSerialNumber><SoftwareVersion>1</SoftwareVersion><ValidFrom>{1}</ValidFrom>" +
                "<ValidTo>{2}</ValidTo></Software></Entitlement></SignedEntitlement>",
                customerId, issued.ToString(format), expiry.ToString(format), hardwareSignature, serialNumber));
            return document;
        }

        /// <summary>Signs a document as the service does: enveloped, signer's certificate in KeyInfo.</summary>
        public static XmlDocument Sign(XmlDocument document, X509Certificate2 signer)
        {
            // The signer must carry its private key, as the certificates from
            // TestCertificates.WithKey do.
            var signedXml = new SignedXml(document) { SigningKey = signer.PrivateKey };
            // An empty Uri references the whole document. The enveloped transform leaves the
            // Signature element out of the digest, so appending it to the root afterwards does not
            // invalidate it.
            var reference = new Reference { Uri = "" };
            reference.AddTransform(new XmlDsigEnvelopedSignatureTransform());
            signedXml.AddReference(reference);
            var keyInfo = new KeyInfo();
            keyInfo.AddClause(new KeyInfoX509Data(signer));
            signedXml.KeyInfo = keyInfo;
            signedXml.ComputeSignature();
            // The signature element built by SignedXml is imported first, so that it belongs to
            // this document before being appended.
            document.DocumentElement.AppendChild(document.ImportNode(signedXml.GetXml(), true));
            return document;
        }
    }
}
