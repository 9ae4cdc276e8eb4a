using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Xml.Linq;
using LicenceService;
using QuaviTia.CYDEVIA.SLS.Core;
using Xunit;

namespace QuaviTia.CYDEVIA.SLS.Tests
{
    /// <summary>
    /// The SDK's online calls, made as the licence check makes them, going through the registrar,
    /// the wrapper and the SOAP client to the stand-in, which refuses: the refusal must come back
    /// as an Error in the response.
    /// </summary>
    public class LicenceServiceTests
    {
        const string Customer = "CUST-1001";
        const string Serial = "SER-2002";
        /// <summary>
        /// The refusal code AssertRefused expects, paired there with the name "Verification
        /// Mismatch Error".
        /// </summary>
        const int VerificationMismatch = 7;
        static readonly XNamespace Types = LicenceServiceStandIn.TypesNamespace;

        static CustomerDescriptor CustomerDescriptor()
        {
            return new CustomerDescriptor { CustomerIdentifier = Customer };
        }

        static SoftwareDescriptor SoftwareDescriptor()
        {
            return new SoftwareDescriptor { SerialNumber = Serial, AppProperties = new Dictionary<string, string> { { "app.name", "tests" } } };
        }

        /// <summary>
        /// An online call counts as refused when the state is Error and there is exactly one error,
        /// code 7 with that name. The connection must also be reported available, which shows the
        /// refusal came from a service that answered.
        /// </summary>
        static void AssertRefused(ISLSResponse response)
        {
            Assert.Equal(SLSResponseState.Error, response.State);
            Error error = Assert.Single(response.Errors);
            Assert.Equal(VerificationMismatch, error.Code);
            Assert.Equal("Verification Mismatch Error", error.Name);
            Assert.True(response.IsInternetConnectionAvailable);
        }

        /// <summary>The session request the stand-in got, as the SOAP client wrote it.</summary>
        static XElement SessionRequest(SdkEnvironment sdk)
        {
            // Every online call begins by asking for a session, so the first recorded request is
            // the GetSessionID one. Its SourceID must match the plug-in's, which shows the plug-in
            // picked from the config is the one that made the call.
            XElement request = sdk.Service.Requests.First();
            Assert.Equal("GetSessionID", request.Name.LocalName);
            Assert.Equal(TestCertificatePlugin.SourceId, (string)request.Element(Types + "SourceID"));
            return request;
        }

        [Fact]
        public void GetEntitlementForCustomer_ComesBackWithTheServiceRefusal()
        {
            using (var sdk = new SdkEnvironment())
            {
                ISLSEntitlementResponse response = sdk.CreateService().GetEntitlementForCustomer(CustomerDescriptor(), SoftwareDescriptor());

                AssertRefused(response);
                // Even on a refusal the response carries an Entitlement object rather than null.
                Assert.NotNull(response.Entitlement);
                XElement request = SessionRequest(sdk);
                Assert.Equal(Customer, (string)request.Element(Types + "CustomerID"));
                Assert.Equal(Serial, (string)request.Element(Types + "SerialNumber"));
                // Each AppProperties entry is expected as an AdditionalInfo element with Name and
                // Value children. Single fails if "app.name" is missing or appears twice.
                XElement info = request.Elements(Types + "AdditionalInfo").Single(p => (string)p.Element(Types + "Name") == "app.name");
                Assert.Equal("tests", (string)info.Element(Types + "Value"));
                // A refused call must leave no entitlement file at the path the SDK reads.
                Assert.False(File.Exists(sdk.EntitlementPath(Customer)));
            }
        }

        [Fact]
        public void GetSoftwareLicence_ComesBackWithTheServiceRefusalAndNoLicences()
        {
            using (var sdk = new SdkEnvironment())
            {
                ISLSSoftwareLicenceResponse response = sdk.CreateService().GetSoftwareLicence(CustomerDescriptor(), SoftwareDescriptor());

                AssertRefused(response);
                // On a refusal the licence list is empty, not null.
                Assert.Empty(response.SoftwareLicences);
                Assert.Equal(Serial, (string)SessionRequest(sdk).Element(Types + "SerialNumber"));
            }
        }

        [Fact]
        public void ForceRefresh_AsksTheServiceWithTheStoredSerialAndComesBackRefused()
        {
            using (var sdk = new SdkEnvironment())
            {
                ISubscriptionLicensingService service = sdk.CreateService();
                // A stored (here unsigned) entitlement is what a refresh starts from.
                SdkEnvironment.Entitlement(Customer, "SER-STORED", "ANY", DateTime.Now, DateTime.Now.AddDays(30)).Save(sdk.EntitlementPath(Customer));

                ISLSResponse response = service.ForceRefresh(Customer);

                AssertRefused(response);
                Assert.Equal("SER-STORED", (string)SessionRequest(sdk).Element(Types + "SerialNumber"));
            }
        }

        [Fact]
        public void ForceRefresh_WithoutAStoredEntitlementFailsWithoutCallingTheService()
        {
            using (var sdk = new SdkEnvironment())
            {
                ISLSResponse response = sdk.CreateService().ForceRefresh(Customer);

                Assert.Equal(SLSResponseState.Error, response.State);
                // With nothing stored, the refresh fails with code 202 and the empty request list
                // shows the service was never asked.
                Assert.Equal(202, Assert.Single(response.Errors).Code);
                Assert.Empty(sdk.Service.Requests);
            }
        }

        [Fact]
        public void UnregisterInstallation_ComesBackWithTheServiceRefusal()
        {
            using (var sdk = new SdkEnvironment())
            {
                ISLSResponse response = sdk.CreateService().UnregisterInstallation(CustomerDescriptor(), SoftwareDescriptor());

                AssertRefused(response);
                Assert.Equal(Customer, (string)SessionRequest(sdk).Element(Types + "CustomerID"));
            }
        }

        [Fact]
        public void NotifyLicenceInfringement_ComesBackWithTheServiceRefusal()
        {
            using (var sdk = new SdkEnvironment())
            {
                var licence = new SLSSoftware { CustomerIdentifier = Customer, SoftwareSerialNumber = Serial, SoftwareID = "Test.Product", SoftwareVersion = "1" };
                var infringement = new InfringementDescriptor { Code = "COPY", Description = "Second copy", AppProperties = new Dictionary<string, string>() };

                ISLSResponse response = sdk.CreateService().NotifyLicenceInfringement(licence, infringement);

                AssertRefused(response);
                XElement request = SessionRequest(sdk);
                Assert.Equal(Customer, (string)request.Element(Types + "CustomerID"));
                Assert.Equal(Serial, (string)request.Element(Types + "SerialNumber"));
            }
        }

        [Fact]
        public void GetInstallations_ReadsOnlyTheStoredInstallationsFile()
        {
            using (var sdk = new SdkEnvironment())
            {
                ISLSInstallationResponse response = sdk.CreateService().GetInstallations(CustomerDescriptor(), SoftwareDescriptor());

                Assert.Equal(SLSResponseState.Error, response.State);
                // The service's GetInstallations only reads a stored file. With none present, the
                // test expects code 203, an empty list and no request at all.
                Assert.Equal(203, Assert.Single(response.Errors).Code);
                Assert.Empty(response.Installations);
                Assert.Empty(sdk.Service.Requests);
            }
        }

        [Fact]
        public void IncompleteSoftwareDetails_AreRejectedBeforeTheServiceIsCalled()
        {
            using (var sdk = new SdkEnvironment())
            {
                // The software descriptor has a ProductIdentifier but no SerialNumber. The test
                // expects this to be refused with 206 before any request is written.
                ISLSEntitlementResponse response = sdk.CreateService().GetEntitlementForCustomer(CustomerDescriptor(), new SoftwareDescriptor { ProductIdentifier = "Test.Product" });

                Assert.Equal(SLSResponseState.Error, response.State);
                Assert.Equal(206, Assert.Single(response.Errors).Code);
                Assert.Empty(sdk.Service.Requests);
            }
        }

        [Theory]
        [InlineData(true)]
        [InlineData(false)]
        public void UnreachableService_GivesAWebErrorAndChecksTheConnection(bool connectionUp)
        {
            using (var sdk = new SdkEnvironment())
            {
                // A port from FreePort on loopback, on which LicenceServiceStandIn is not
                // listening, so the service call cannot connect.
                string closed = "http://127.0.0.1:" + LicenceServiceStandIn.FreePort() + "/lic/services/LicenceService";
                sdk.ServiceUrl = closed;
                // The connection check asks its own address: the stand-in answers, a closed port doesn't.
                sdk.ConnectivityCheckUrl = connectionUp ? sdk.Service.Url : closed;

                ISLSEntitlementResponse response = sdk.CreateService().GetEntitlementForCustomer(CustomerDescriptor(), SoftwareDescriptor());

                Assert.Equal(SLSResponseState.Error, response.State);
                Assert.Equal(101, response.Errors[0].Code);
                Assert.Equal(connectionUp, response.IsInternetConnectionAvailable);
                Assert.Equal(connectionUp ? new[] { 101 } : new[] { 101, 207 }, response.Errors.Select(e => e.Code).ToArray());
            }
        }

        [Fact]
        public void ConfiguredPort_ReplacesThePortOfThePluginUrl()
        {
            using (var sdk = new SdkEnvironment())
            {
                sdk.ServiceUrl = "http://127.0.0.1:1/lic/services/LicenceService";
                SLSConfig config = sdk.Config();
                config.Port = sdk.Service.Port;

                AssertRefused(sdk.CreateService(config).GetEntitlementForCustomer(CustomerDescriptor(), SoftwareDescriptor()));
            }
        }

        [Fact]
        public void Factory_GivesNoServiceWithoutAPluginForTheSource()
        {
            using (var sdk = new SdkEnvironment())
            {
                SLSConfig config = sdk.Config();
                config.SourceID = "Another.Source";

                // No plug-in reports the source "Another.Source", and the factory is expected to
                // return null rather than throw.
                Assert.Null(new Infrastructure.SubscriptionLicensingServiceFactory().GetSubscriptionLicensingService(config));
            }
        }
    }
}
