/*
 * Tests the Calteza adapter against a hand-off file under the local application data folder.
 * WriteHandOffFile serialises a TaxReturn to XML and writes it to Submission.xml, encrypted with
 * AES and a key and IV derived from HandOffKey; a new Adapter is then created and its company, VAT
 * period, boxes, licence version check and discovery are checked. The outcome of a submission goes
 * to Results.txt in the same folder. The constructor and Dispose save and restore XDG_DATA_HOME
 * around a fresh temp folder per test.
 */
using System;
using System.IO;
using System.Linq;
using System.Security.Cryptography;
using System.Text;
using System.Xml.Serialization;
using LanreMex.Interfaces;
using Xunit;

namespace LanreMex.Calteza.Tests
{
    /// <summary>
    /// Each test points the local application data folder (XDG_DATA_HOME under Mono) at its own
    /// temp folder, where the hand-off file is written in the adapter's file format.
    /// </summary>
    public class CaltezaAdapterTests : IDisposable
    {
        // The key the adapter's code uses for the hand-off file.
        private const string HandOffKey = "{SUBMISSION-FILE-KEY-PLACEHOLDER}";

        private readonly string _localAppData;
        /// <summary>
        /// Saved so Dispose can restore it; if it was unset, this is null and restoring it unsets
        /// the variable again.
        /// </summary>
        private readonly string _previousDataHome;

        public CaltezaAdapterTests()
        {
            _previousDataHome = Environment.GetEnvironmentVariable("XDG_DATA_HOME");
            _localAppData = Path.Combine(Path.GetTempPath(), "calteza-tests-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(_localAppData);
            Environment.SetEnvironmentVariable("XDG_DATA_HOME", _localAppData);
        }

        public void Dispose()
        {
            Environment.SetEnvironmentVariable("XDG_DATA_HOME", _previousDataHome);
            Directory.Delete(_localAppData, true);
        }

        /// <summary>
        /// The folder is created on every read, so writing the hand-off file and reading the
        /// results both find it.
        /// </summary>
        private string DataFolder
        {
            get
            {
                var folder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), @"Sage\MTDTemp\");
                Directory.CreateDirectory(folder);
                return folder;
            }
        }

        /// <summary>
        /// Version defaults to "7.1"; the licence tests pass other product versions.
        /// </summary>
        private static TaxReturn SampleReturn(string version = "7.1")
        {
            return new TaxReturn
            {
                CompanyName = "Calteza Trading Ltd",
                TaxRegistrationNumber = "GB123456789",
                Product = "Line 500",
                Version = version,
                ServicePack = "SP2",
                StartDate = new DateTime(2024, 1, 1),
                EndDate = new DateTime(2024, 3, 31),
                Box1 = 100.10m, Box2 = 2m, Box3 = 102.10m, Box4 = 40m, Box5 = 62.10m,
                Box6 = 500.99m, Box7 = 200.50m, Box8 = 3m, Box9 = 4m
            };
        }

        /// <summary>
        /// The XML text is turned into ASCII bytes before encryption.
        /// </summary>
        private void WriteHandOffFile(TaxReturn taxReturn)
        {
            var xml = new StringWriter();
            new XmlSerializer(typeof(TaxReturn)).Serialize(xml, taxReturn);
            var plain = Encoding.ASCII.GetBytes(xml.ToString());

            // PBKDF2 with HandOffKey as password and its UTF-16 bytes as salt; the key bytes are
            // drawn before the IV bytes from the same stream, so swapping them changes both
            // values.
            var pdb = new Rfc2898DeriveBytes(HandOffKey, Encoding.Unicode.GetBytes(HandOffKey));
            using (var aes = new RijndaelManaged { Padding = PaddingMode.ANSIX923 })
            {
                // RijndaelManaged defaults to a 256-bit key and a 128-bit block, so this takes 32
                // key bytes, then 16 IV bytes.
                aes.Key = pdb.GetBytes(aes.KeySize / 8);
                aes.IV = pdb.GetBytes(aes.BlockSize / 8);
                // FileMode.Create replaces any hand-off file from before.
                using (var file = new FileStream(Path.Combine(DataFolder, "Submission.xml"), FileMode.Create))
                using (var crypt = new CryptoStream(file, aes.CreateEncryptor(), CryptoStreamMode.Write))
                {
                    // Disposing the CryptoStream writes the last padded block, so the file is
                    // complete before the adapter reads it.
                    crypt.Write(plain, 0, plain.Length);
                }
            }
        }

        /// <summary>
        /// The file is written before the adapter is created.
        /// </summary>
        private Adapter AdapterWithHandOff(TaxReturn taxReturn)
        {
            WriteHandOffFile(taxReturn);
            return new Adapter();
        }

        [Fact]
        public void HandOffFile_IsDecryptedIntoCompanyPeriodAndBoxes_ThatFillTheCombinedReturn()
        {
            var adapter = AdapterWithHandOff(SampleReturn());

            Assert.Equal("Sage 1000/Line 500", adapter.ProxyType);
            Assert.Equal("Line 500 v7.1 SP2", adapter.ProductDescription);

            var company = adapter.GetAvailableCompanies().Single();
            Assert.Equal("Calteza Trading Ltd", company.CompanyName);

            var periods = adapter.GetCompanyVATPeriods(company);
            Assert.Same(company, periods.AvailableCompany);
            Assert.Equal("GB123456789", periods.TaxRegistrationNumber);
            var period = periods.VATPeriods.Single();
            Assert.Equal(new DateTime(2024, 1, 1), period.StartDate);
            Assert.Equal(new DateTime(2024, 3, 31), period.EndDate);
            Assert.False(period.IsSubmitted);

            var boxes = adapter.GetCompanyVATReturn(company, period);
            var vatReturn = new CompanyVATReturn();
            vatReturn.Populate(adapter, company, periods, period, boxes);
            var combined = new CombinedVATReturn();
            combined.AddVATReturn(vatReturn);

            Assert.Equal("Sage 1000/Line 500", vatReturn.ProxyType);
            Assert.Equal("Calteza Trading Ltd", combined.CompanyName);
            Assert.Equal("GB123456789", combined.TaxRegistrationNumber);
            Assert.Equal(new DateTime(2024, 1, 1), combined.StartDate);
            Assert.Equal(new[] { 100.10m, 2m, 102.10m, 40m, 62.10m },
                new[] { combined.CombinedBox1, combined.CombinedBox2, combined.CombinedBox3, combined.CombinedBox4, combined.CombinedBox5 });
            // Boxes 6 to 9 are truncated, not rounded: 500.99 becomes 500 and 200.50 becomes 200.
            Assert.Equal(new[] { 500m, 200m, 3m, 4m },
                new[] { combined.CombinedBox6Truncated, combined.CombinedBox7Truncated, combined.CombinedBox8Truncated, combined.CombinedBox9Truncated });
        }

        [Fact]
        public void MissingHandOffFile_ListingCompaniesThrowsAdapterException()
        {
            var adapter = new Adapter();

            var ex = Assert.Throws<AdapterException>(() => adapter.GetAvailableCompanies());
            // The missing file surfaces as an AdapterException wrapping the inner failure.
            Assert.Equal("Failed to initialise Sage 1000.", ex.Message);
            Assert.Equal("Failed to find Tax Return Details", ex.InnerException.Message);
            // After that failure, periods and boxes come back empty rather than throwing.
            Assert.Null(adapter.GetCompanyVATPeriods(new AvailableCompany()).VATPeriods);
            Assert.Equal(0m, adapter.GetCompanyVATReturn(new AvailableCompany(), new VATPeriod()).Box5);
        }

        [Fact]
        public void SetSubmissionResponse_Successful_WritesReferencesToResultsFile()
        {
            var adapter = AdapterWithHandOff(SampleReturn());
            var processed = new DateTime(2024, 4, 7, 10, 30, 0);
            var response = new SubmissionResponse
            {
                OnlineSubmissionStatus = SubmissionResponse.Status.Successful,
                ChargeRefNumber = "CR-1",
                FormBundleNumber = "FB-2",
                PaymentIndicator = "DD",
                ProcessingDateTime = processed
            };

            adapter.SetSubmissionResponse(adapter.GetAvailableCompanies().Single(), null, response);

            // The processing time is joined into the expected text with the current culture's
            // format, and the file ends in Environment.NewLine.
            Assert.Equal("Successful Submission\n\nChargeRefNumber:CR-1\nFormBundleNumber:FB-2\nPaymentIndicator:DD\nProcessingDateTime:" + processed
                + Environment.NewLine, File.ReadAllText(Path.Combine(DataFolder, "Results.txt")));
        }

        [Theory]
        [InlineData(SubmissionResponse.Status.Failed, "Submission Failed.")]
        [InlineData(SubmissionResponse.Status.Cancelled, "Submission Cancelled.")]
        [InlineData(SubmissionResponse.Status.Unknown, "")]
        public void SetSubmissionResponse_OtherOutcomes_OverwriteResultsFile(SubmissionResponse.Status status, string expected)
        {
            var adapter = AdapterWithHandOff(SampleReturn());
            var results = Path.Combine(DataFolder, "Results.txt");
            // Seeded so the assert shows the file is replaced, not appended to.
            File.WriteAllText(results, "earlier run");

            adapter.SetSubmissionResponse(null, null, new SubmissionResponse { OnlineSubmissionStatus = status });

            // Unknown writes only the newline.
            Assert.Equal(expected + Environment.NewLine, File.ReadAllText(results));
        }

        /// <summary>
        /// 0 means the licence fits the product version and -1 that it does not: 7000.01 fits 7.1
        /// and " 4.0 " but not 5.5 or 9.9, while 1.00 and 5000.01 fit the versions given with them.
        /// </summary>
        [Theory]
        [InlineData("1.00", "9.9", 0)]
        [InlineData("5000.01", "5.5", 0)]
        [InlineData("7000.01", "5.5", -1)]
        [InlineData("7000.01", "7.1", 0)]
        [InlineData("7000.01", " 4.0 ", 0)]
        [InlineData("7000.01", "9.9", -1)]
        public void LicenceCompareVersion_MatchesLicenceToProductVersion(string licenceVersion, string productVersion, int expected)
        {
            var adapter = AdapterWithHandOff(SampleReturn(productVersion));

            Assert.Equal(expected, adapter.LicenceCompareVersion(licenceVersion));
        }

        [Fact]
        public void GetAdapters_InTheRunFolder_FindsTheCaltezaAdapter()
        {
            var previous = Environment.CurrentDirectory;
            try
            {
                // The working directory is process-wide, so it is pointed at the test run's base
                // folder for discovery and restored in finally.
                Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory;

                var adapter = Adapters.GetAdapters().Single();

                Assert.Equal("LanreMex.Calteza.Adapter", adapter.GetType().FullName);
                // The licence module name is the one the discovered adapter reports.
                Assert.Equal("QuaviTia.MMD.MTDBridgeUtility.Calteza.Line500", adapter.LicenceModuleName);
            }
            finally
            {
                Environment.CurrentDirectory = previous;
            }
        }
    }
}
