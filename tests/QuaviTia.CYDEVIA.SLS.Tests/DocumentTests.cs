/*
 * Tests the licensing SDK's offline side through SdkEnvironment, which provides a working folder,
 * configuration, test certificates and a service whose Requests list the request test reads.
 * Request files are parsed and their signature checked with the client certificate's public key;
 * import and validator checks use entitlement documents from SdkEnvironment.Entitlement, signed by
 * the plug-in's signer, another signer or not at all. ThisMachine is computed once so documents
 * can match this machine.
 */
using System;
using System.IO;
using System.Security.Cryptography.Xml;
using System.Xml;
using QuaviTia.CYDEVIA.SLS.Core;
using QuaviTia.CYDEVIA.SLS.Infrastructure;
using QuaviTia.CYDEVIA.SLS.Infrastructure.Services;
using Xunit;

namespace QuaviTia.CYDEVIA.SLS.Tests
{
    /// <summary>
    /// Offline side: the signed entitlement request, importing an entitlement, the checks on
    /// signed documents, and this machine's fingerprint.
    /// </summary>
    public class DocumentTests
    {
        /// <summary>
        /// Every document meant for this machine carries this fingerprint; the other-machine cases
        /// swap in a different string.
        /// </summary>
        static readonly string ThisMachine = new DeviceService().GetDeviceDescriptor().HardwareSignature;

        [Fact]
        public void DeviceService_GivesTheSameFingerprintTwiceOnThisMachine()
        {
            // Two separate DeviceService instances, so the fingerprint cannot come from one
            // object's cached state.
            DeviceDescriptor first = new DeviceService().GetDeviceDescriptor();
            DeviceDescriptor second = new DeviceService().GetDeviceDescriptor();

            Assert.False(string.IsNullOrEmpty(first.HardwareSignature));
            Assert.Equal(first.HardwareSignature, second.HardwareSignature);
            Assert.Equal(first.HardwareSignature.ToUpperInvariant(), first.HardwareSignature);
            Assert.Equal(Environment.MachineName, first.Name);
        }

        [Fact]
        public void CreateEntitlementRequest_WritesARequestSignedWithThePluginCertificate()
        {
            using (var sdk = new SdkEnvironment())
            {
                string target = Path.Combine(sdk.Folder, "request.xml");
                var software = new SoftwareDescriptor { ProductIdentifier = "Test.Product", VersionNumber = "2", SerialNumber = "SER-1" };

                ISLSResponse response = sdk.CreateService().CreateEntitlementRequest(target, new CustomerDescriptor { CustomerIdentifier = "CUST-1" }, software);

                Assert.Equal(SLSResponseState.Success, response.State);
                Assert.Empty(response.Errors);
                var document = new XmlDocument { PreserveWhitespace = true };
                document.Load(target);
                XmlNode request = document.SelectSingleNode("/SignedEntitlementRequest/EntitlementRequest");
                Assert.Equal("CUST-1", request["CustomerID"].InnerText);
                Assert.Equal("SER-1", request["SerialNumber"].InnerText);
                Assert.Equal("Test.Product", request["SoftwareID"].InnerText);
                Assert.Equal("2", request["VersionID"].InnerText);
                Assert.Equal(TestCertificatePlugin.SourceId, request["SourceID"].InnerText);
                Assert.Equal(ThisMachine, request["HardwareSignature"].InnerText);
                // None of the descriptors set a locale, and no Locale element is written.
                Assert.Null(request["Locale"]);
                var signedXml = new SignedXml(document);
                signedXml.LoadXml((XmlElement)document.GetElementsByTagName("Signature", SignedXml.XmlDsigNamespaceUrl)[0]);
                // The request must verify with the client certificate's public key, not with the
                // signer used for entitlements.
                Assert.True(signedXml.CheckSignature(TestCertificates.Instance.Client.PublicKey.Key));
                // Writing the request made no call to the service.
                Assert.Empty(sdk.Service.Requests);
            }
        }

        [Fact]
        public void CreateEntitlementRequest_WithoutAProductWritesNothing()
        {
            using (var sdk = new SdkEnvironment())
            {
                string target = Path.Combine(sdk.Folder, "request.xml");

                // The software descriptor has a version but no ProductIdentifier, which gives
                // error 206 and no file.
                ISLSResponse response = sdk.CreateService().CreateEntitlementRequest(target, new CustomerDescriptor { CustomerIdentifier = "CUST-1" }, new SoftwareDescriptor { VersionNumber = "2" });

                Assert.Equal(SLSResponseState.Error, response.State);
                Error error = Assert.Single(response.Errors);
                Assert.Equal(206, error.Code);
                Assert.Contains("Product Identifier", error.Description);
                Assert.False(File.Exists(target));
            }
        }

        [Theory]
        [InlineData("unsigned", 204)]
        [InlineData("other authority", 204)]
        [InlineData("other machine", 204)]
        [InlineData("missing", 202)]
        public void ImportEntitlement_RejectsADocumentTheSdkCannotTrust(string kind, int code)
        {
            using (var sdk = new SdkEnvironment())
            {
                ISubscriptionLicensingService service = sdk.CreateService();
                string source = Path.Combine(sdk.Folder, "import.xml");
                // Each document is valid from yesterday for 60 days, so only the kind decides the
                // outcome; for "missing" nothing is saved and the import finds no file, giving 202
                // instead of 204.
                XmlDocument document = SdkEnvironment.Entitlement("CUST-9", "SER-9", kind == "other machine" ? "OTHER-MACHINE" : ThisMachine, DateTime.Now.AddDays(-1), DateTime.Now.AddDays(60));
                if (kind == "other authority")
                    SdkEnvironment.Sign(document, TestCertificates.Instance.OtherSigner).Save(source);
                else if (kind == "other machine")
                    SdkEnvironment.Sign(document, TestCertificates.Instance.Signer).Save(source);
                else if (kind == "unsigned")
                    document.Save(source);

                ISLSResponse response = service.ImportEntitlement(source);

                Assert.Equal(SLSResponseState.Error, response.State);
                Assert.Equal(code, Assert.Single(response.Errors).Code);
                // No rejected import leaves an entitlement file for the customer.
                Assert.False(File.Exists(sdk.EntitlementPath("CUST-9")));
            }
        }

        /// <summary>
        /// Builds a validator from the environment's certificate configuration and this machine's
        /// descriptor.
        /// </summary>
        static DocumentValidator Validator(SdkEnvironment sdk)
        {
            return new DocumentValidator(new CertificateService(sdk.Config()), new DeviceService().GetDeviceDescriptor());
        }

        [Theory]
        [InlineData("signed by the plug-in's authority", true)]
        [InlineData("unsigned", false)]
        [InlineData("signed by another authority", false)]
        [InlineData("changed after signing", false)]
        [InlineData("signed twice", false)]
        public void DocumentSignature_HoldsOnlyForAnUnchangedDocumentFromThePluginAuthority(string kind, bool valid)
        {
            using (var sdk = new SdkEnvironment())
            {
                XmlDocument document = SdkEnvironment.Entitlement("CUST-9", "SER-9", ThisMachine, DateTime.Now, DateTime.Now.AddDays(60));
                // "signed twice" signs here and again below, so the stored document carries two
                // signatures and is rejected.
                if (kind != "unsigned")
                    SdkEnvironment.Sign(document, kind == "signed by another authority" ? TestCertificates.Instance.OtherSigner : TestCertificates.Instance.Signer);
                // The serial is edited after signing, so the signed digest no longer matches the
                // content.
                if (kind == "changed after signing")
                    document.SelectSingleNode("//SoftwareSerialNumber").InnerText = "SER-10";
                if (kind == "signed twice")
                    SdkEnvironment.Sign(document, TestCertificates.Instance.Signer);
                // Read back from disk, as the SDK does.
                XmlDocument stored = new DocumentFactory().ToXmlDocument(sdk.Write("entitlement.xml", document));

                // Only the document signed once by the plug-in's signer and left unchanged passes.
                Assert.Equal(valid, Validator(sdk).IsDocumentSignatureValid(stored));
            }
        }

        /// <summary>
        /// Columns: machine, days to expiry, days to issue, then the four expected answers. By the
        /// rows, 10 days left already counts as expiring and 60 does not, an entitlement that ended
        /// yesterday is both expired and expiring, and one issued 3 days ahead means the system
        /// clock is behind.
        /// </summary>
        [Theory]
        [InlineData("this machine", 60, 0, true, true, false, false)]
        [InlineData("OTHER-MACHINE", 60, 0, false, true, false, false)]
        [InlineData("", 60, 0, false, true, false, false)]
        [InlineData("this machine", -1, -30, true, false, true, false)]
        [InlineData("this machine", 10, 0, true, true, true, false)]
        [InlineData("this machine", 60, 3, true, true, false, true)]
        public void EntitlementChecks_MachineExpiryAndClock(string machine, int expiresInDays, int issuedInDays,
            bool thisMachine, bool unexpired, bool expiring, bool clockBehind)
        {
            using (var sdk = new SdkEnvironment())
            {
                // Other values, including the empty string, are used as the hardware signature as
                // they stand.
                string hardware = machine == "this machine" ? ThisMachine : machine;
                XmlDocument document = SdkEnvironment.Entitlement("CUST-9", "SER-9", hardware, DateTime.Now.AddDays(issuedInDays), DateTime.Now.AddDays(expiresInDays));
                // The document is not signed; these checks read the parsed entitlement only.
                SLSEntitlement entitlement = new EntitlementFactory().ToEntitlement(document);
                DocumentValidator validator = Validator(sdk);

                Assert.Equal(thisMachine, validator.IsEntitlementHardwareSignatureValid(entitlement));
                Assert.Equal(unexpired, validator.IsEntitlementDateRangeValid(entitlement));
                Assert.Equal(expiring, validator.IsEntitlementDateRangeExpiring(entitlement));
                Assert.Equal(clockBehind, validator.IsSystemDateInvalid(entitlement));
            }
        }
    }
}
