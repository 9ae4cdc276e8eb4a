using System;
using System.Linq;
using System.Web.Services.Protocols;
using System.Xml;
using System.Xml.Linq;
using LicenceService;
using QuaviTia.CYDEVIA.SLS.Core;
using QuaviTia.CYDEVIA.SLS.Infrastructure;
using QuaviTia.CYDEVIA.SLS.Infrastructure.Services;
using QuaviTia.CYDEVIA.SLS.Wrapper;
using QuaviTia.CYDEVIA.SLS.Wrapper.QuaviTia.SubscriptionLicenceService;
using Xunit;

namespace QuaviTia.CYDEVIA.SLS.Tests
{
    /// <summary>
    /// The wrapper and the SOAP client on their own: each operation is written to the wire and a
    /// SOAP fault comes back as a numbered error, never as an exception.
    /// </summary>
    public class SoapClientTests
    {
        static readonly XNamespace Types = LicenceServiceStandIn.TypesNamespace;

        static SubscriptionLicenceServiceWrapper Wrapper(SdkEnvironment sdk)
        {
            var proxy = new SubscriptionLicenceServiceProxy { Url = sdk.Service.Url, Timeout = 10000 };
            return new SubscriptionLicenceServiceWrapper(proxy, new Base64EncodingHelper());
        }

        [Theory]
        [InlineData("CloseSession")]
        [InlineData("GetCustomerEntitlement")]
        [InlineData("RegisterSoftwareInstallation")]
        [InlineData("UnregisterSoftwareInstallation")]
        [InlineData("GetSoftwareInstallations")]
        [InlineData("NotifyLicenceInfringement")]
        public void SessionOperation_WithAnUnknownSessionGivesError3(string operation)
        {
            using (var sdk = new SdkEnvironment())
            {
                SubscriptionLicenceServiceWrapper wrapper = Wrapper(sdk);
                var properties = new[] { new Property { Name = "p", Value = "v" } };
                string text;
                Error error;
                bool done;
                // "S-1" is never issued, so each operation is sent on its own with no GetSessionID
                // before it. The single recorded request must be named after the operation and
                // carry that ID.
                switch (operation)
                {
                    case "CloseSession": done = wrapper.CloseSession("S-1", out error); break;
                    case "GetCustomerEntitlement": done = wrapper.GetCustomerEntitlement("S-1", "HW", properties, out text, out error); break;
                    case "RegisterSoftwareInstallation": done = wrapper.RegisterSoftwareInstallation("S-1", DateTime.Now, "SER", "Test.Product", "1", "HW", properties, out error); break;
                    case "UnregisterSoftwareInstallation": done = wrapper.UnregisterSoftwareInstallation("S-1", "SER", "Test.Product", "1", "HW", properties, out error); break;
                    case "GetSoftwareInstallations": done = wrapper.GetSoftwareInstallations("S-1", "SER", "Test.Product", "1", out text, out error); break;
                    default: done = wrapper.NotifyLicenceInfringement("S-1", "SER", "Test.Product", "1", "HW", "COPY", "details", properties, out error); break;
                }

                Assert.False(done);
                Assert.Equal(3, error.Code);
                Assert.Equal("Unknown Session ID Error", error.Name);
                XElement request = Assert.Single(sdk.Service.Requests);
                Assert.Equal(operation, request.Name.LocalName);
                Assert.Equal("S-1", (string)request.Element(Types + "SessionID"));
            }
        }

        [Theory]
        [InlineData("QuaviTia.Tests", 7)]
        [InlineData("", 1)]
        public void GetSessionID_RefusalIsMappedFromTheFaultDetail(string sourceId, int code)
        {
            using (var sdk = new SdkEnvironment())
            {
                string sessionId;
                Error error;
                // Properties are passed as null here. The test expects "QuaviTia.Tests" to be
                // refused with 7 and an empty source with 1. On failure sessionId is the empty
                // string, not null, and the locale is passed through to the request unchanged.
                bool done = Wrapper(sdk).GetSessionID("en-GB", sourceId, "1", "CUST", "SER", null, out sessionId, out error);

                Assert.False(done);
                Assert.Equal(string.Empty, sessionId);
                Assert.Equal(code, error.Code);
                Assert.Equal("en-GB", (string)Assert.Single(sdk.Service.Requests).Element(Types + "Locale"));
            }
        }

        [Theory]
        [InlineData("MaintenanceFault", LicenceServiceStandIn.TypesNamespace, 12)]
        [InlineData("CustomerNotVerifiedFault", LicenceServiceStandIn.TypesNamespace, 17)]
        [InlineData("SomethingNew", LicenceServiceStandIn.TypesNamespace, 18)]
        [InlineData("MaintenanceFault", "urn:other", 18)]
        public void FaultDetail_IsMappedToItsErrorOrTheGeneralOne(string element, string ns, int code)
        {
            // The detail element holds a single child whose local name and namespace select the
            // error.
            var document = new XmlDocument();
            XmlElement detail = document.CreateElement("detail");
            // Both name and namespace must match. A known name in "urn:other" gets 18, the same as
            // an unknown name.
            detail.AppendChild(document.CreateElement("x", element, ns));
            var fault = new SoapException("refused", SoapException.ClientFaultCode, "", detail);

            // No proxy is needed, since only the mapping from exception to error is used.
            Error error = new SubscriptionLicenceServiceWrapper(null, new Base64EncodingHelper()).TransformSoapExceptionIntoError(fault);

            Assert.Equal(code, error.Code);
        }

        [Theory]
        [InlineData("PGE+w6k8L2E+", true, "<a>\u00e9</a>", 0)]
        [InlineData("not base64!", false, "", 100)]
        public void ServiceDocuments_AreDecodedFromBase64(string data, bool decoded, string text, int code)
        {
            string result;
            Error error;

            // Decode reports success as its return value. On failure it gives the empty string
            // with error 100; on success the error is null, which the test treats as code 0.
            Assert.Equal(decoded, new Base64EncodingHelper().Decode(data, out result, out error));
            Assert.Equal(text, result);
            // The first row's data is expected to decode to the text in that row.
            Assert.Equal(code, error == null ? 0 : error.Code);
        }

        [Fact]
        public void Registrar_GetInstallationsGoesToTheServiceAndComesBackRefused()
        {
            using (var sdk = new SdkEnvironment())
            {
                SLSConfig config = sdk.Config();
                // Builds the proxy the way the SDK does, through CertificateService and the proxy
                // factory, using the plug-in named in the config.
                var certificates = new CertificateService(config);
                SubscriptionLicenceServiceProxy proxy = new SubscriptionLicenceServiceProxyFactory(certificates).CreateSubscriptionLicenceServiceProxy();
                var registrar = new SoftwareRegistrar(new DeviceService().GetDeviceDescriptor(), new SubscriptionLicenceServiceWrapper(proxy, new Base64EncodingHelper()), config);
                registrar.InitialiseSession(new CustomerDescriptor { CustomerIdentifier = "CUST" }, new SoftwareDescriptor { SerialNumber = "SER" });

                string installations;
                Error error;
                // The registrar's GetInstallations goes online, unlike the service's call of the
                // same name. The refusal of the session request is returned as error 7, with
                // installations set to the empty string.
                Assert.False(registrar.GetInstallations(out installations, out error));

                Assert.Equal(7, error.Code);
                Assert.Equal(string.Empty, installations);
                Assert.True(registrar.IsInternetConnectionAvailable());
                // Only GetSessionID was recorded, so the refused session stopped the call before
                // any installations request was sent.
                Assert.Equal(new[] { "GetSessionID" }, sdk.Service.Requests.Select(r => r.Name.LocalName).ToArray());
            }
        }
    }
}
