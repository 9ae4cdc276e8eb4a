/*
 * Tests the DRANOVAN adapter's company scan, company filters, VAT periods and VAT boxes on data
 * folders written by CompanyData. Each test instance gets its own root folder under the temp path
 * and its own registry keys, and Dispose removes both. Most tests bypass the unlock by setting the
 * adapter's private fields through reflection to a BehindTheUnlock wrapper, or by using
 * DranovanCompany and AvailableCompanies directly. The last test finds the real adapter through
 * Adapters.GetAdapters and checks that it reports the refused unlock.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using LanreMex.Interfaces;
using log4net.Appender;
using log4net.Config;
using Microsoft.Win32;
using Xunit;
using static LanreMex.DRANOVAN.Tests.CompanyData;

namespace LanreMex.DRANOVAN.Tests
{
    /// <summary>
    /// The library unlock refuses every key, so the company and VAT return jobs are started behind
    /// it: the adapter is given the step that follows the unlock (a company wrapper on the data
    /// path). Each test makes its own data root and points the adapter's registry setting at it
    /// (under Mono the machine registry lives in MONO_REGISTRY_PATH).
    /// </summary>
    public class DranovanAdapterTests : IDisposable
    {
        private const string BooksKey = @"SOFTWARE\DRANOVAN\DRANOVANBooks";
        private const string AccountantsKey = @"SOFTWARE\DRANOVAN\DRANOVANBooks for Accountants";

        /// <summary>
        /// A fresh GUID per instance keeps each test's data apart, because xUnit builds a new
        /// instance for every test.
        /// </summary>
        private readonly string _root = Path.Combine(Path.GetTempPath(), "dranovan-tests", Guid.NewGuid().ToString("N"));
        private readonly Logger _logger = Logger.CreateLogger("LanreMex.DRANOVAN.Tests");

        static DranovanAdapterTests()
        {
            // Read once by Mono, before the first registry access in this process.
            Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH",
                Path.Combine(Path.GetTempPath(), "dranovan-tests", "registry"));
        }

        public DranovanAdapterTests()
        {
            Directory.CreateDirectory(_root);
        }

        public void Dispose()
        {
            // Passing false makes this a no-op when the keys were never created. It removes both
            // DataPath keys at once.
            Registry.LocalMachine.DeleteSubKeyTree(@"SOFTWARE\DRANOVAN", false);
            Directory.Delete(_root, true);
        }

        /// <summary>
        /// Joins the test's root with the given folder names, for example At("books", "C000001").
        /// </summary>
        private string At(params string[] parts) => Path.Combine(new[] { _root }.Concat(parts).ToArray());

        /// <summary>
        /// Both product keys get a DataPath, and the adapter's scan reads the company folders from
        /// them.
        /// </summary>
        private void SetDataPaths(string books, string accountants)
        {
            using (var key = Registry.LocalMachine.CreateSubKey(BooksKey))
                key.SetValue("DataPath", books);
            using (var key = Registry.LocalMachine.CreateSubKey(AccountantsKey))
                key.SetValue("DataPath", accountants);
        }

        /// <summary>The step that follows the unlock in DranovanCompanies.GetCompany.</summary>
        private class BehindTheUnlock : IDranovanCompanies
        {
            /// <summary>
            /// Returns the company wrapper directly for any data path, with no unlock step.
            /// </summary>
            public DranovanCompany GetCompany(string dataPath) => new DranovanCompany(dataPath);
        }

        /// <summary>
        /// The private field names must match Adapter's own fields, or SetField fails with a
        /// NullReferenceException. Both fields share one BehindTheUnlock, so the listing and the
        /// per-company calls take the same route.
        /// </summary>
        private Adapter AdapterBehindTheUnlock()
        {
            var adapter = new Adapter();
            var companies = new BehindTheUnlock();
            SetField(adapter, "_dranovanCompanies", companies);
            SetField(adapter, "_availableCompanies", new AvailableCompanies(companies, _logger));
            return adapter;
        }

        private static void SetField(object target, string name, object value) =>
            target.GetType().GetField(name, BindingFlags.NonPublic | BindingFlags.Instance).SetValue(target, value);

        [Fact]
        public void Adapter_ListsCompaniesFromTheRegistryDataPaths_ThenTheirVatPeriodsAndBoxes()
        {
            // Company returns the data-set folder, which is expected to serve as the listed
            // company's Identifier.
            var alder = Company(At("books", "C000001", "DAT0000001"), "Alder Ltd");
            Return(alder, 1, "Q1", new DateTime(2024, 1, 1), new DateTime(2024, 3, 31), 100m);
            Company(At("accountants", "C000002", "Accounts"), "Aspen Ltd");
            SetDataPaths(At("books"), At("accountants"));
            var adapter = AdapterBehindTheUnlock();

            var companies = adapter.GetAvailableCompanies().ToList();
            Assert.Equal(new[] { "Alder Ltd", "Aspen Ltd" }, companies.Select(c => c.CompanyName));
            Assert.Equal(alder, companies[0].Identifier);

            var periods = adapter.GetCompanyVATPeriods(companies[0]);
            Assert.Equal("Alder Ltd", periods.CompanyName);
            Assert.Same(companies[0], periods.AvailableCompany);
            Assert.Equal("GB000000009", periods.TaxRegistrationNumber);
            var period = periods.VATPeriods.Single();
            Assert.Equal(new DateTime(2024, 1, 1), period.StartDate);
            Assert.Equal(new DateTime(2024, 3, 31), period.EndDate);

            var boxes = adapter.GetCompanyVATReturn(companies[0], period);
            // The return was written with base 100, so box n reads 100 + n.
            Assert.Equal(101m, boxes.Box1);
            Assert.Equal(105m, boxes.Box5);
            Assert.Equal(109m, boxes.Box9);

            // A company the last scan did not list gets nothing back.
            var unknown = new AvailableCompany { CompanyName = "Alder Ltd", Identifier = At("books", "C000001") };
            // This identifier is the company folder rather than the listed data-set folder, so it
            // does not match the scan.
            Assert.Null(adapter.GetCompanyVATPeriods(unknown));
            Assert.Null(adapter.GetCompanyVATReturn(unknown, period));
        }

        [Fact]
        public void Scan_TakesEachCompanysLatestDataSet_AndTheAccountsFolderWhereItHoldsTheCompanyFile()
        {
            // Three data sets of one company: the highest next batch number is the latest.
            Company(At("books", "C000001", "DAT0000001"), "Alder Ltd", 10);
            var latest = Company(At("books", "C000001", "DAT0000002"), "Alder Ltd", 30);
            Company(At("books", "C000001", "DAT0000003"), "Alder Ltd", 20);
            // The folder names with an extra digit or a prefix are not expected in the result,
            // even with next batch 99.
            Company(At("books", "C000001", "DAT00000040"), "Alder Old", 99);
            Company(At("books", "C000001", "XDAT0000005"), "Alder Old", 99);
            // The newer layout.
            var accounts = Company(At("books", "C000002", "Accounts"), "Birch Ltd");
            // An Accounts folder without the company file: the whole company folder is skipped.
            Directory.CreateDirectory(At("books", "C000003", "Accounts"));
            Company(At("books", "C000003", "DAT0000001"), "Cedar Ltd");
            // A company the filters exclude.
            Company(At("books", "C000004", "DAT0000001"), "Demo Ltd", field: "sIsSampleData", value: "Y");
            var second = Company(At("accountants", "C000009", "DAT0000001"), "Aspen Ltd");

            // The list holds a blank path, a missing folder and a duplicated books path. The
            // expected result lists each company once, and Count is 3.
            var available = new AvailableCompanies(new BehindTheUnlock(), _logger)
            {
                DatabasePaths = new List<string> { " ", At("missing"), At("books"), At("books"), At("accountants") }
            };
            available.Load();

            Assert.Equal(new[] { "Alder Ltd|" + latest, "Aspen Ltd|" + second, "Birch Ltd|" + accounts },
                available.GetCompanies().Select(c => c.CompanyName + "|" + c.Identifier).OrderBy(c => c));
            Assert.Equal(3, available.Count);
            Assert.True(available.CompanyExists(new AvailableCompany { Identifier = accounts }));
            // C000003 is skipped as a whole, so its DAT folder is not known either.
            Assert.False(available.CompanyExists(new AvailableCompany { Identifier = At("books", "C000003", "DAT0000001") }));
        }

        /// <summary>
        /// Each row changes one company field or the version record. An empty sUseVAT is expected
        /// to be kept and only "N" excluded. A null version means no version file is written.
        /// </summary>
        [Theory]
        [InlineData(null, null, "27.1", true)]
        [InlineData("sName", " ", "27.1", false)]
        [InlineData("sGUID", "{773FE76A-B0B0-432A-AB40-AAE0E53D5B48}", "27.1", false)]
        [InlineData("sIsSampleData", "Y", "27.1", false)]
        [InlineData("iCountryCode", "353", "27.1", false)]
        [InlineData("sConsolidated", "Y", "27.1", false)]
        [InlineData("sUseVAT", "N", "27.1", false)]
        [InlineData("sUseVAT", "", "27.1", true)]
        [InlineData(null, null, "6.26", true)]
        [InlineData(null, null, "6.25", false)]
        [InlineData(null, null, "6.3", false)]
        [InlineData(null, null, "v27", false)]
        [InlineData(null, null, null, false)]
        public void Filters_ExcludeUnnamedDemoIrishConsolidatedNonVatAndOldOrUnreadableVersions(
            string field, string value, string version, bool included)
        {
            var folder = Company(At("DAT0000001"), "Alder Ltd", version: version, field: field, value: value);

            // The name comes back through the out parameter even when the company is excluded.
            Assert.Equal(included, new DranovanCompany(folder).IncludeInAvailable(out var name, _logger));
            // For the blank sName row the expected name is empty after trimming.
            Assert.Equal(field == "sName" ? value.Trim() : "Alder Ltd", name.Trim());
        }

        [Fact]
        public void Filters_ReadTheVersionAlikeInACommaDecimalCulture()
        {
            var culture = CultureInfo.CurrentCulture;
            // de-DE uses a comma as the decimal separator, so "27.1" must still be accepted under
            // it.
            CultureInfo.CurrentCulture = new CultureInfo("de-DE");
            try
            {
                var folder = Company(At("DAT0000001"), "Alder Ltd", version: "27.1");

                Assert.True(new DranovanCompany(folder).IncludeInAvailable(out _, _logger));
            }
            finally
            {
                // The culture is restored in finally because later tests on this thread would
                // otherwise inherit it.
                CultureInfo.CurrentCulture = culture;
            }
        }

        [Fact]
        public void Filters_ExcludeAFolderWithoutTheCompanyFile()
        {
            // An empty folder holds no company file. Each reader is expected to give an empty or
            // zero value rather than throw.
            Directory.CreateDirectory(At("DAT0000001"));

            Assert.False(new DranovanCompany(At("DAT0000001")).IncludeInAvailable(out var name, _logger));
            Assert.Equal("", name);
            Assert.Equal("", new DranovanCompany(At("DAT0000001")).GetVatNumber());
            Assert.Equal(0, new DranovanCompany(At("DAT0000001")).GetLatestBatchNumber());
        }

        [Fact]
        public void VatPeriods_AreTheOpenReturnsWithAReference_InReferenceOrder()
        {
            var folder = Company(At("DAT0000001"), "Alder Ltd");
            Return(folder, 1, "Q2", new DateTime(2024, 4, 1), new DateTime(2024, 6, 30), 0m);
            Return(folder, 2, "Q1", new DateTime(2024, 1, 1), new DateTime(2024, 3, 31), 0m);
            // The cancelled return, the one with no reference, the filed one and the one far in
            // the past are all expected to be left out.
            Return(folder, 3, "Q3", new DateTime(2024, 7, 1), new DateTime(2024, 9, 30), 0m, cancelled: "Y");
            Return(folder, 4, "", new DateTime(2024, 10, 1), new DateTime(2024, 12, 31), 0m);
            Return(folder, 5, "Q0", new DateTime(2023, 10, 1), new DateTime(2023, 12, 31), 0m, dateFiled: 45300);
            Return(folder, 6, "Q4", new DateTime(1980, 1, 1), new DateTime(1980, 3, 31), 0m);

            var periods = new DranovanCompany(folder).ReadAvailableVatPeriods();

            // The identifiers 1 and 2 follow the reference order Q1, Q2 and are not the record
            // IDs, since record 2 holds Q1.
            Assert.Equal(new[] { "1: 2024-01-01..2024-03-31", "2: 2024-04-01..2024-06-30" },
                periods.Select(p => $"{p.Identifier}: {p.StartDate:yyyy-MM-dd}..{p.EndDate:yyyy-MM-dd}"));
            Assert.All(periods, p => Assert.False(p.IsSubmitted));
        }

        [Fact]
        public void VatBoxes_ComeFromTheFirstLiveReturnWithThePeriodsDays()
        {
            var folder = Company(At("DAT0000001"), "Alder Ltd");
            var start = new DateTime(2024, 1, 1);
            var end = new DateTime(2024, 3, 31);
            Return(folder, 1, "A0", start, end, 900m, cancelled: "Y");
            Return(folder, 2, "", start, end, 800m);
            Return(folder, 3, "A2", start, end, 200m);
            Return(folder, 4, "A1", start, end, 100m);
            Return(folder, 5, "A", start, end.AddDays(1), 700m);
            var company = new DranovanCompany(folder);

            // The times of day on the period are expected to be ignored. The cancelled return and
            // the one without a reference are passed over, and A1 (base 100) is chosen ahead of
            // A2, although A2 was inserted first.
            var boxes = company.GetVatReturn(new VATPeriod { StartDate = start.AddHours(13), EndDate = end.AddHours(23) });
            Assert.Equal(new[] { 101m, 102m, 103m, 104m, 105m, 106m, 107m, 108m, 109m },
                new[] { boxes.Box1, boxes.Box2, boxes.Box3, boxes.Box4, boxes.Box5, boxes.Box6, boxes.Box7, boxes.Box8, boxes.Box9 });

            // No return matches these days, and the result is expected to hold zeros rather than
            // be null.
            var none = company.GetVatReturn(new VATPeriod { StartDate = start, EndDate = end.AddDays(2) });
            Assert.Equal(0m, none.Box1 + none.Box5 + none.Box9);
            // A null period is expected to give null.
            Assert.Null(company.GetVatReturn(null));
        }

        [Fact]
        public void GetAdapters_FindsTheDranovanAdapter_WhichReportsThatTheLibraryCannotBeUnlocked()
        {
            Company(At("books", "C000001", "DAT0000001"), "Alder Ltd");
            SetDataPaths(At("books"), At("accountants"));
            var log = new MemoryAppender();
            // The memory appender captures log events so the test can check the unlock failure
            // message. ResetConfiguration in finally removes it again.
            BasicConfigurator.Configure(log);
            var previous = Environment.CurrentDirectory;
            try
            {
                // GetAdapters looks for adapter assemblies in the working folder, so it is set to
                // the test output folder and restored afterwards.
                Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory;

                var adapter = Adapters.GetAdapters().Single();
                Assert.Equal("LanreMex.DRANOVAN.Adapter", adapter.GetType().FullName);
                Assert.Equal("QuaviTia.MMD.MTDBridgeUtility.DRANOVAN", adapter.LicenceModuleName);

                // Without the BehindTheUnlock injection the real unlock runs, and its refusal
                // reaches the caller as UnauthorizedAccessException.
                var ex = Assert.Throws<UnauthorizedAccessException>(() => adapter.GetAvailableCompanies());
                Assert.Equal("The data library could not be unlocked: the key is not valid.", ex.Message);
                Assert.Contains(log.GetEvents(), e =>
                    e.RenderedMessage == "Failed to open the DranovanDbLib component: " + ex.Message);
                // The unlock is tried again on the next call, and refused again.
                Assert.Throws<UnauthorizedAccessException>(() => adapter.GetAvailableCompanies());
            }
            finally
            {
                Environment.CurrentDirectory = previous;
                log4net.LogManager.ResetConfiguration();
            }
        }
    }
}
