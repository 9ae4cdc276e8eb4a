using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Xml.Linq;
using LanreMex.Interfaces;
using Xunit;

namespace LanreMex.Cyralia.Tests
{
    public class CyraliaAdapterTests : IDisposable
    {
        /// <summary>
        /// xUnit builds a new instance for each test and disposes it afterwards, so this removes
        /// the data files that test wrote.
        /// </summary>
        public void Dispose()
        {
            StandIn.Files.ForEach(File.Delete);
            // Clearing the shared list stops the next test from deleting the same files a second
            // time.
            StandIn.Files.Clear();
        }

        // Company 2 comes first and has a period with the same key, so a wrong active company shows.
        private const string Companies =
            "<Company Number='2' Name='Copper Kettle Cafe'>"
            + "<CompanyDetail Name='Copper Kettle Cafe Ltd' TaxRegistrationCode='GB987654321' />"
            + "<TaxAccountPeriod ID='2' StartDate='2018-04-01' EndDate='2018-06-30' StatusID='0' />"
            + "<Transaction Date='2018-04-21' Type='Sale' Net='50' Tax='10' />"
            + "</Company>"
            + "<Company Number='1' Name='Harbour Lights Ltd'>"
            + "<CompanyDetail Name='Harbour Lights Limited' TaxRegistrationCode='GB123456789' />"
            + "<TaxAccountPeriod ID='3' StartDate='2017-07-01' EndDate='2017-09-30' StatusID='0' OnlineSubmission='true' OnlineSubmissionStatus='0' />"
            + "<TaxAccountPeriod ID='1' StartDate='2017-01-01' EndDate='2017-03-31' StatusID='0' />"
            + "<TaxAccountPeriod ID='5' StartDate='2018-01-01' EndDate='2018-03-31' StatusID='0' />"
            + "<TaxAccountPeriod ID='2' StartDate='2017-04-01' EndDate='2017-06-30' StatusID='0' OnlineSubmission='false' OnlineSubmissionStatus='0' />"
            + "<TaxAccountPeriod ID='6' StartDate='2018-04-01' EndDate='2018-06-30' StatusID='1' />"
            + "<TaxAccountPeriod ID='4' StartDate='2017-10-01' EndDate='2017-12-31' StatusID='0' OnlineSubmission='true' OnlineSubmissionStatus='1' />"
            + "<Transaction Date='2018-04-10' Type='Sale' Net='12000' Tax='2400' />"
            + "<Transaction Date='2018-05-02' Type='Purchase' Net='4500' Tax='900' />"
            + "<Transaction Date='2018-05-20' Type='EUSale' Net='3000' Tax='0' />"
            + "<Transaction Date='2018-06-12' Type='EUPurchase' Net='1000' Tax='200' />"
            + "<Transaction Date='2018-06-30' Type='Sale' Net='100' Tax='20' />"
            + "<Transaction Date='2018-03-31' Type='Sale' Net='500' Tax='100' />"
            + "<Transaction Date='2018-07-01' Type='Purchase' Net='700' Tax='140' />"
            + "</Company>";

        /// <summary>
        /// Identifier 1 matches Company Number='1' in the data. Tests pass this same instance, and
        /// the periods test checks that the adapter hands it back unchanged.
        /// </summary>
        private static readonly AvailableCompany Harbour = new AvailableCompany { CompanyName = "Harbour Lights Ltd", Identifier = 1 };

        /// <summary>The adapter after the user has logged on and the companies were listed.</summary>
        private static IAdapter Connected()
        {
            // The data file must already exist, so callers run NewData before this.
            IAdapter adapter = StandIn.Adapter();
            bool shown;
            // The correct credentials are given only to open the session. The company list and the
            // shown flag are discarded.
            StandIn.WithLogon("manager", "secret", () => adapter.GetAvailableCompanies().ToList(), out shown);
            return adapter;
        }

        [Fact]
        public void Lists_the_companies_after_logon()
        {
            StandIn.NewData(Companies);
            IAdapter adapter = StandIn.Adapter();

            bool shown;
            List<AvailableCompany> companies = StandIn.WithLogon("manager", "secret", () => adapter.GetAvailableCompanies().ToList(), out shown);

            Assert.True(shown);
            // The expected order is the order of the Company elements, with company 2 first.
            Assert.Equal(new[] { "Copper Kettle Cafe", "Harbour Lights Ltd" }, companies.Select(c => c.CompanyName));
            // Identifier holds boxed ints, so the expected values are an object array.
            Assert.Equal(new object[] { 2, 1 }, companies.Select(c => c.Identifier));
        }

        [Fact]
        public void Cancelled_logon_lists_no_companies()
        {
            StandIn.NewData(Companies);
            IAdapter adapter = StandIn.Adapter();

            bool shown;
            // A null user name makes the timer press Cancel. The test expects an empty list rather
            // than an exception.
            List<AvailableCompany> companies = StandIn.WithLogon(null, null, () => adapter.GetAvailableCompanies().ToList(), out shown);

            Assert.True(shown);
            Assert.Empty(companies);
        }

        [Fact]
        public void Refused_logon_is_reported_as_the_adapters_error()
        {
            StandIn.NewData(Companies);
            IAdapter adapter = StandIn.Adapter();

            bool shown;
            // The wrong password is refused, and the adapter's own exception type carries the
            // message.
            AdapterException ex = Assert.Throws<AdapterException>(
                () => StandIn.WithLogon("manager", "wrong", () => adapter.GetAvailableCompanies().ToList(), out shown));

            Assert.Equal("The user name or password is not valid.", ex.Message);
        }

        [Fact]
        public void Identifies_the_installed_product()
        {
            // The version string becomes the Client Version attribute. The description's suffix
            // matches InstallationType='Standard', which NewData always writes.
            StandIn.NewData(Companies, "19.00.14");
            IAdapter adapter = StandIn.Adapter();

            Assert.EndsWith(" Standard", adapter.ProductDescription);
            Assert.Equal("19.00.14", adapter.ProductVersion);
        }

        [Fact]
        public void Lists_the_four_newest_open_periods_with_the_company_details()
        {
            StandIn.NewData(Companies);
            IAdapter adapter = Connected();

            CompanyVATPeriods periods = adapter.GetCompanyVATPeriods(Harbour);

            Assert.Equal("Harbour Lights Limited", periods.CompanyName);
            Assert.Equal("GB123456789", periods.TaxRegistrationNumber);
            Assert.Same(Harbour, periods.AvailableCompany);
            // Identifiers are longs here. Period 6 has StatusID 1 and is not expected, and period
            // 1 is the oldest of five open periods, so it falls outside the four.
            Assert.Equal(new object[] { 5L, 4L, 3L, 2L }, periods.VATPeriods.Select(p => p.Identifier));
            // Only period 3 has OnlineSubmission true together with OnlineSubmissionStatus 0.
            // Period 4 is submitted online but has status 1, and period 2 is not submitted online.
            Assert.Equal(new[] { false, false, true, false }, periods.VATPeriods.Select(p => p.IsSubmitted));
            Assert.Equal(new DateTime(2018, 1, 1), periods.VATPeriods.First().StartDate);
            Assert.Equal(new DateTime(2018, 3, 31), periods.VATPeriods.First().EndDate);
        }

        [Fact]
        public void Builds_the_boxes_from_the_transactions_of_the_period()
        {
            // Period 6 gets StatusID 0, like the periods the listing returns, before its boxes are
            // asked for.
            StandIn.NewData(Companies.Replace("ID='6' StartDate='2018-04-01' EndDate='2018-06-30' StatusID='1'", "ID='6' StartDate='2018-04-01' EndDate='2018-06-30' StatusID='0'"));
            IAdapter adapter = Connected();

            CompanyVATReturnBoxes boxes = adapter.GetCompanyVATReturn(Harbour, new VATPeriod { Identifier = 6L });

            // The expected figures follow from company 1's transactions inside the period,
            // including the one on its end date and excluding those a day before and a day after.
            // Box1 2420 = 2400 + 20 sale tax, Box2 200 EU purchase tax, Box3 2620 = Box1 + Box2,
            // Box4 1100 = 900 + 200, and Box5 1520 = 2620 − 1100. Box6 15100 = 12000 + 3000 + 100
            // sale net, Box7 5500 = 4500 + 1000, Box8 3000 EU sale net, and Box9 1000 EU purchase
            // net.
            Assert.Equal(
                new[] { 2420m, 200m, 2620m, 1100m, 1520m, 15100m, 5500m, 3000m, 1000m },
                new[] { boxes.Box1, boxes.Box2, boxes.Box3, boxes.Box4, boxes.Box5, boxes.Box6, boxes.Box7, boxes.Box8, boxes.Box9 });
        }

        [Theory]
        [InlineData(SubmissionResponse.Status.Successful, 0, "XM002610011594")]
        [InlineData(SubmissionResponse.Status.Failed, 1, null)]
        [InlineData(SubmissionResponse.Status.Pending, 0, null)]
        public void Writes_the_submission_response_back_to_the_period(SubmissionResponse.Status status, int storedStatus, string storedChargeRef)
        {
            // The returned path lets the test read the stored attributes back after the call.
            string data = StandIn.NewData(Companies);
            IAdapter adapter = Connected();
            VATPeriod period = new VATPeriod { Identifier = 2L };

            adapter.SetSubmissionResponse(Harbour, period, new SubmissionResponse
            {
                OnlineSubmissionStatus = status,
                ChargeRefNumber = "XM002610011594",
                FormBundleNumber = "092000001420",
                PaymentIndicator = "DD",
                ProcessingDateTime = new DateTime(2018, 7, 5, 10, 30, 0)
            });

            XElement row = XDocument.Load(data).Descendants("Company").Single(c => (int)c.Attribute("Number") == 1)
                .Elements("TaxAccountPeriod").Single(p => (int)p.Attribute("ID") == 2);
            Assert.True((bool)row.Attribute("OnlineSubmission"));
            Assert.Equal(storedStatus, (int)row.Attribute("OnlineSubmissionStatus"));
            Assert.Equal(storedChargeRef, (string)row.Attribute("ChargeRefNumber"));
            // The other response fields are checked only in the case where a charge reference is
            // expected to be stored.
            if (storedChargeRef != null)
            {
                Assert.Equal("092000001420", (string)row.Attribute("FormBundleNumber"));
                Assert.Equal("DD", (string)row.Attribute("PaymentIndicator"));
                Assert.Equal(new DateTime(2018, 7, 5, 10, 30, 0), (DateTime)row.Attribute("ProcessingDateTime"));
            }
            // Pending stores status 0 like Successful, so both are expected to read back as
            // submitted, and Failed (status 1) is not.
            Assert.Equal(storedStatus == 0, adapter.GetCompanyVATPeriods(Harbour).VATPeriods.Single(p => (long)p.Identifier == 2).IsSubmitted);
        }

        [Fact]
        public void Close_ends_the_session()
        {
            StandIn.NewData(Companies);
            IAdapter adapter = Connected();

            adapter.Close();

            // After Close, any call that needs the session is expected to fail with this message.
            AdapterException ex = Assert.Throws<AdapterException>(() => adapter.GetCompanyVATPeriods(Harbour));
            Assert.Equal("Not connected.", ex.Message);
        }

        [Theory]
        [InlineData("20.00.13", "2017.02", 0)]
        [InlineData("20.00.20", "2017.02", 7)]
        [InlineData("19.00.19", "2017.02", -9994)]
        [InlineData("19.00.14", "2016.00", 14)]
        [InlineData("18.00.26", "2015.00", 26)]
        [InlineData("16.00.01", "1.00", 1)]
        [InlineData("13.00.00", "2010.00", 0)]
        [InlineData("15.09.99", "2010.00", 0)]
        [InlineData("16.00.00", "2010.00", -1)]
        [InlineData("12.09.99", "2010.00", -1)]
        [InlineData("20.00.13", "2011.00", -1)]
        public void Compares_the_licence_version_with_the_installed_product(string product, string licence, int expected)
        {
            // Each row sets the installed product version in the data file. The adapter's result
            // for the licence string is compared as given, with no logon needed.
            StandIn.NewData(Companies, product);

            Assert.Equal(expected, StandIn.Adapter().LicenceCompareVersion(licence));
        }

        [Theory]
        [InlineData(false)]
        [InlineData(true)]
        public void A_missing_install_location_is_reported_as_the_adapters_error(bool folderWithoutClient)
        {
            StandIn.NewData(Companies);
            // A unique empty folder stands for an install location that holds no client.
            string folder = Path.Combine(Path.GetTempPath(), "cyralia-empty-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(folder);
            // One case points the registry at the empty folder, and the other removes the value
            // altogether.
            StandIn.SetInstallLocation(folderWithoutClient ? folder : null);
            AppDomain domain = AppDomain.CreateDomain("without-client", null, new AppDomainSetup { ApplicationBase = StandIn.BaseFolder });
            try
            {
                // Isolated is a MarshalByRefObject, so this returns a proxy and ListCompanies runs
                // inside the new domain.
                Isolated isolated = (Isolated)domain.CreateInstanceAndUnwrap(typeof(Isolated).Assembly.FullName, typeof(Isolated).FullName);

                // Both cases expect the adapter's exception type with the assembly load failure as
                // its innermost message.
                Assert.Equal(typeof(AdapterException).FullName + ": Unable to load assembly Sage.Common.dll", isolated.ListCompanies());
            }
            finally
            {
                AppDomain.Unload(domain);
                // A non-recursive delete is enough because nothing is written into the folder.
                Directory.Delete(folder);
                // NewData sets the install location back to the client folder, which the later
                // tests rely on.
                StandIn.NewData(Companies);
            }
        }

        /// <summary>Runs the adapter in an application domain of its own, which reads the registry afresh.</summary>
        public class Isolated : MarshalByRefObject
        {
            /// <summary>
            /// No logon form handler is running, so the test expects the error before any form is
            /// shown.
            /// </summary>
            public string ListCompanies()
            {
                try
                {
                    // The result is not enumerated, so the error is expected from the call itself.
                    StandIn.Adapter().GetAvailableCompanies();
                    return "no error";
                }
                catch (Exception ex)
                {
                    // The outer exception's type is combined with the innermost exception's
                    // message, and only this string comes back across the domain boundary.
                    return ex.GetType().FullName + ": " + ex.GetBaseException().Message;
                }
            }
        }
    }
}
