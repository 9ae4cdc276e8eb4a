/*
 * Drives the X3 adapter and its sign-in form against an X3Server over JSON files in a per-test
 * folder, with the saved connection contexts written beneath a redirected XDG_CONFIG_HOME. Calls
 * that need a session go through SignIn, whose timer answers each sign-in dialog while
 * GetAvailableCompanies waits on it; later calls on the same Adapter run with no dialog answered.
 * SetSubmissionResponse is checked by reading the server's vatentries.json back.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using LanreMex.Interfaces;
using LanreMex.X3.configurator;
using LanreMex.X3.framework;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using X3WebService;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace LanreMex.X3.Tests
{
    /// <summary>
    /// Each test starts the web service stand-in on a free port with its own data folder, and
    /// saves the X3 client's connection contexts (application data = XDG_CONFIG_HOME under Mono)
    /// in its own temp folder: STANDIN points at the stand-in, ALPHA at a closed port, and a short
    /// line and one without a port are skipped. The sign-in dialog is filled and closed from a
    /// timer (run under xvfb-run).
    /// </summary>
    public class X3AdapterTests : IDisposable
    {
        /// <summary>
        /// Matches the PASSWORD stored for JDOE in users.json; SignIn types the user as lower-case
        /// jdoe.
        /// </summary>
        private const string Password = "vat2024";
        private const string Refusal = "Invalid user or password";
        private readonly string _folder;
        private readonly string _previousConfigHome;
        private readonly X3Server _server;

        public X3AdapterTests()
        {
            _previousConfigHome = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME");
            _folder = Path.Combine(Path.GetTempPath(), "x3-tests-" + Guid.NewGuid().ToString("N"));
            // DataFile with an empty name is the data folder itself; it must exist before
            // WriteData writes into it, and the same folder is handed to X3Server.
            Directory.CreateDirectory(DataFile(""));
            WriteData("users.json", new[] { new { USR = "JDOE", PASSWORD = Password, NAME = "Jane Doe" } });
            // Only UK1 and UK2 carry legislation BRI; FR1, with FRA, is the company the company
            // list must leave out.
            WriteData("companies.json", new[]
            {
                new { CPY = "UK1", CPYNAM = "Northwind Trading Ltd", CPYSHO = "Northwind", LEG = "BRI", EECNUM = "GB123456789" },
                new { CPY = "FR1", CPYNAM = "Contoso France SA", CPYSHO = "Contoso", LEG = "FRA", EECNUM = "FR40303265045" },
                new { CPY = "UK2", CPYNAM = "Fabrikam Services Ltd", CPYSHO = "Fabrikam", LEG = "BRI", EECNUM = "GB987654321" }
            });
            // Entries are stored out of date order so the periods test shows the adapter sorting
            // them; VFE3 has status 1, VFE5 belongs to UK2, and the nine amounts are boxes 1 to 9
            // in order.
            WriteData("vatentries.json", new[]
            {
                Entry("VFE2", "UK1", "20240401", "20240630", 2, 101.5m, 2m, 103.5m, 40.25m, 63.25m, 600m, 250m, 7m, 8m),
                Entry("VFE1", "UK1", "20240101", "20240331", 5, 1m, 0m, 1m, 0m, 1m, 5m, 0m, 0m, 0m),
                Entry("VFE3", "UK1", "20240701", "20240930", 1, 0m, 0m, 0m, 0m, 0m, 0m, 0m, 0m, 0m),
                Entry("VFE4", "UK1", "20231001", "20231231", 4, 0m, 0m, 0m, 0m, 0m, 0m, 0m, 0m, 0m),
                Entry("VFE5", "UK2", "20240401", "20240630", 2, 0m, 0m, 0m, 0m, 0m, 0m, 0m, 0m, 0m)
            });
            var labels = new Dictionary<string, string> { ["1"] = "In progress", ["2"] = "Validated", ["3"] = "Rejected", ["4"] = "Awaiting answer", ["5"] = "Completed" };
            WriteData("statuses.json", new { labels = new { ENG = labels, BRI = labels }, submission = new { } });
            // Port 0 lets the server pick a free port, which is read back from _server.Port for
            // the STANDIN line and the expected web service URL.
            _server = new X3Server(DataFile(""), 0);

            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(_folder, "config"));
            // Four lines in this order: STANDIN on the server's port, ALPHA on port 1 where
            // nothing listens, one with too few fields, and NOPORT whose port field the Replace
            // empties; the form test expects just ALPHA and STANDIN.
            SaveContexts(ContextLine("STANDIN", _server.Port), ContextLine("ALPHA", 1), "a line#with too few fields",
                ContextLine("NOPORT", 1).Replace("#1801#", "##"));
        }

        public void Dispose()
        {
            _server.Dispose();
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", _previousConfigHome);
            Directory.Delete(_folder, true);
        }

        private string DataFile(string name) => Path.Combine(_folder, "data", name);

        private void WriteData(string name, object value) => File.WriteAllText(DataFile(name), JsonConvert.SerializeObject(value));

        /// <summary>
        /// Status doubles as VERSION, so VFE2 with status 2 has version "2", which the VAT return
        /// test reads back from the period identifier.
        /// </summary>
        private static object Entry(string number, string company, string start, string end, int status, params decimal[] amounts) =>
            new { VATENTNUM = number, CPY = company, DCLSTRDAT = start, DCLENDDAT = end, STA = status, VERSION = status, AMOUNTS = amounts };

        private static string ContextLine(string name, int webServicePort)
        {
            // ALIAS#SQLSERVER#PORT#TEXTE#PORTWAS#...#NUM#NAME#USER#...#APPHOST#NUM#SERVER#NUM#NUM#...#LANGUAGE#NUM#...#VERSION
            string[] fields = Enumerable.Repeat("", 32).ToArray();
            fields[0] = "SEED";
            fields[1] = fields[17] = fields[19] = "127.0.0.1";
            // Field 2 holds 1801 so the constructor can blank exactly this field for NOPORT by
            // replacing "#1801#" with "##".
            fields[2] = "1801";
            fields[4] = webServicePort.ToString();
            fields[11] = fields[18] = fields[20] = fields[21] = fields[27] = "1";
            fields[12] = name;
            fields[26] = "BRY";
            return string.Join("#", fields) + "#";
        }

        /// <summary>Writes the saved context file where the client looks for it, as it forms the name.</summary>
        private static string ContextFile =>
            Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + @"\Sage\Safe X3 Client\V1\AdxCnx.cfg";

        private static void SaveContexts(params string[] lines)
        {
            Directory.CreateDirectory(Path.GetDirectoryName(ContextFile));
            // Writes UTF-16 text, the encoding the update-and-delete test reads the file back
            // with.
            File.WriteAllLines(ContextFile, lines, Encoding.Unicode);
        }

        private static Control Find(Form form, string name) => form.Controls.Find(name, true).Single();

        /// <summary>
        /// Calls GetAvailableCompanies and answers each sign-in dialog in turn: the STANDIN context,
        /// user jdoe and the next password, or Cancel for null. Records what each dialog showed
        /// first: selected context, user and message.
        /// </summary>
        private static List<AvailableCompany> SignIn(Adapter adapter, List<string> shown, params string[] passwords)
        {
            int round = 0;
            // A Windows Forms timer ticks on the UI thread, so its handler can reach the sign-in
            // dialog while GetAvailableCompanies waits in it.
            using (var timer = new Timer { Interval = 20 })
            {
                timer.Tick += (sender, e) =>
                {
                    // A null Tag marks a dialog not yet handled; setting it below keeps one dialog
                    // from being answered again on the next tick before it closes.
                    var form = Application.OpenForms.OfType<X3SignatureForm>().FirstOrDefault(f => f.Visible && f.Tag == null);
                    if (form == null)
                        return;
                    form.Tag = round;
                    var contexts = (ComboBox)Find(form, "comboContext");
                    // Recorded before anything is changed, so it shows what the dialog opened
                    // with; "ALPHA||" means ALPHA preselected, no user and no message.
                    shown?.Add(contexts.Text + "|" + Find(form, "textUser").Text + "|" + Find(form, "labelMessage").Text);
                    // Passwords past the end count as null, so SignIn(adapter, shown, "wrong",
                    // null) types "wrong" on the first dialog and cancels the second.
                    string password = round < passwords.Length ? passwords[round] : null;
                    round++;
                    if (password == null)
                    {
                        ((Button)Find(form, "buttonCancel")).PerformClick();
                        return;
                    }
                    // Switches to STANDIN, since the first dialog opens on ALPHA, whose port has
                    // no listener.
                    contexts.SelectedItem = contexts.Items.Cast<Context>().Single(c => c.Name == "STANDIN");
                    Find(form, "textUser").Text = "jdoe";
                    Find(form, "textPassword").Text = password;
                    ((Button)Find(form, "buttonOK")).PerformClick();
                };
                timer.Start();
                return adapter.GetAvailableCompanies().ToList();
            }
        }

        /// <summary>
        /// Single throws when the number is not in the list, for instance VFE3, which the periods
        /// list leaves out.
        /// </summary>
        private static VATPeriod Period(CompanyVATPeriods periods, string number) =>
            periods.VATPeriods.Single(p => ((PeriodIdentifier)p.Identifier).X3Identifier == number);

        [Fact]
        public void SignatureForm_OffersTheSavedContextsByName_AndSelectsTheNamedOne()
        {
            using (var form = new X3SignatureForm("STANDIN", "jdoe", "last message"))
            {
                var contexts = ((ComboBox)Find(form, "comboContext")).Items.Cast<Context>().ToList();
                // Sorted by name although STANDIN is saved first; the short line and NOPORT are
                // not offered.
                Assert.Equal(new[] { "ALPHA", "STANDIN" }, contexts.Select(c => c.Name));
                Context selected = form.GetSelectedContext();
                Assert.Equal("STANDIN", selected.Name);
                Assert.Equal("http://127.0.0.1:" + _server.Port + "/adxwsvc/services/CAdxWebServiceXmlCC", selected.WebServiceUrl);
                Assert.Equal("SEED", selected.alias);
                Assert.Equal("BRI", selected.language);
                Assert.Equal("jdoe", form.GetUser());
                Assert.Equal("last message", Find(form, "labelMessage").Text);
            }
        }

        [Fact]
        public void SignatureForm_WithoutSavedContexts_OffersNone()
        {
            File.Delete(ContextFile);
            using (var form = new X3SignatureForm("STANDIN", "", null))
            {
                Assert.Empty(((ComboBox)Find(form, "comboContext")).Items);
                Assert.Null(form.GetSelectedContext());
            }
        }

        [Fact]
        public void SavedContexts_UpdateAndDelete_ChangeTheContextsOwnLine_PastALineThatDoesNotParse()
        {
            // The order differs from the constructor's: the unparseable line comes first, so ALPHA
            // is the second line and STANDIN the last.
            SaveContexts("a line#with too few fields", ContextLine("ALPHA", 1), ContextLine("STANDIN", _server.Port));
            var cnxCtx = new AdxCnxCtx();
            Context alpha = cnxCtx.GetConfiguration("ALPHA");
            alpha.comment = "edited";
            Assert.True(cnxCtx.UpdateNewConf(alpha));
            string[] lines = File.ReadAllLines(ContextFile, Encoding.Unicode);
            // Only ALPHA's line is replaced, by its own CreateConfLine output, and the unparseable
            // line before it and the STANDIN line after it are kept as written.
            Assert.Equal(new[] { "a line#with too few fields", alpha.CreateConfLine(), ContextLine("STANDIN", _server.Port) }, lines);

            // Deleting STANDIN, the last line, by the line number its reloaded context carries
            // leaves the first two lines of the updated file.
            Assert.True(cnxCtx.DeleteLine(cnxCtx.GetConfiguration("STANDIN").LineNumber));
            Assert.Equal(lines.Take(2), File.ReadAllLines(ContextFile, Encoding.Unicode));
        }

        [Fact]
        public void GetAvailableCompanies_RightPassword_ListsTheCompaniesOfTheLegislation()
        {
            var shown = new List<string>();
            var companies = SignIn(new Adapter(), shown, Password);

            Assert.Equal(new[] { "ALPHA||" }, shown);
            // Names are CPY, " - " and CPYNAM; FR1 is left out, and each Identifier is the CPY
            // code as a string.
            Assert.Equal(new[] { "UK1 - Northwind Trading Ltd", "UK2 - Fabrikam Services Ltd" }, companies.Select(c => c.CompanyName));
            Assert.Equal(new object[] { "UK1", "UK2" }, companies.Select(c => c.Identifier));
        }

        [Fact]
        public void GetAvailableCompanies_WrongPassword_AsksAgainWithTheRefusal_UntilCancelled()
        {
            var shown = new List<string>();
            var companies = SignIn(new Adapter(), shown, "wrong", null);

            // The second dialog reopens on the context and user last typed, with the server's
            // refusal as its message.
            Assert.Equal(new[] { "ALPHA||", "STANDIN|jdoe|" + Refusal }, shown);
            Assert.Empty(companies);
        }

        [Fact]
        public void GetAvailableCompanies_ServerNotAnswering_AsksAgain_UntilCancelled()
        {
            _server.Dispose();
            var shown = new List<string>();
            var companies = SignIn(new Adapter(), shown, Password, null);

            Assert.Equal(2, shown.Count);
            Assert.Empty(companies);
        }

        [Fact]
        public void GetCompanyVATPeriods_ListsTheEntriesNotInProgress_OldestFirst()
        {
            var adapter = new Adapter();
            var uk1 = SignIn(adapter, null, Password).First();
            // Expected below: VFE3 (status 1, in progress) and UK2's VFE5 are absent, the rest are
            // ordered by start date although stored VFE2, VFE1, VFE4, and IsSubmitted is true only
            // for VFE1, status 5.
            var periods = adapter.GetCompanyVATPeriods(uk1);

            Assert.Equal("Northwind Trading Ltd", periods.CompanyName);
            // EECNUM GB123456789 comes back as 123456789, without its two-letter prefix.
            Assert.Equal("123456789", periods.TaxRegistrationNumber);
            Assert.Same(uk1, periods.AvailableCompany);
            // VFE4's label is none the list knows, so its status is read from the entry itself.
            Assert.Equal(new[]
            {
                "VFE4 2023-10-01 2023-12-31 Awaiting answer False",
                "VFE1 2024-01-01 2024-03-31 Completed True",
                "VFE2 2024-04-01 2024-06-30 Validated False"
            }, periods.VATPeriods.Select(p => ((PeriodIdentifier)p.Identifier).X3Identifier + " " + p.StartDate.ToString("yyyy-MM-dd") + " "
                + p.EndDate.ToString("yyyy-MM-dd") + " " + ((PeriodIdentifier)p.Identifier).status + " " + p.IsSubmitted));
        }

        [Fact]
        public void GetCompanyVATReturn_GivesTheNineBoxesOfAValidatedEntry()
        {
            var adapter = new Adapter();
            var uk1 = SignIn(adapter, null, Password).First();
            var period = Period(adapter.GetCompanyVATPeriods(uk1), "VFE2");

            var boxes = adapter.GetCompanyVATReturn(uk1, period);

            Assert.Equal(new[] { 101.5m, 2m, 103.5m, 40.25m, 63.25m, 600m, 250m, 7m, 8m },
                new[] { boxes.Box1, boxes.Box2, boxes.Box3, boxes.Box4, boxes.Box5, boxes.Box6, boxes.Box7, boxes.Box8, boxes.Box9 });
            Assert.Equal("2", ((PeriodIdentifier)period.Identifier).version);
        }

        [Theory]
        [InlineData("VFE3")]
        [InlineData("NOSUCH")]
        public void GetCompanyVATReturn_GivesNoBoxesForAnEntryInProgressOrUnknown(string number)
        {
            var adapter = new Adapter();
            var uk1 = SignIn(adapter, null, Password).First();
            // A period made by hand rather than taken from the list, so the in-progress VFE3 and
            // an unknown number both reach GetCompanyVATReturn.
            var period = new VATPeriod { Identifier = new PeriodIdentifier { X3Identifier = number } };

            Assert.Null(adapter.GetCompanyVATReturn(uk1, period));
        }

        /// <summary>
        /// Each status maps to the SVA code written on the entry: Failed 200, Pending 201,
        /// Duplicate 400, Cancelled 500, and Successful writes none.
        /// </summary>
        [Theory]
        [InlineData(SubmissionResponse.Status.Failed, "200")]
        [InlineData(SubmissionResponse.Status.Pending, "201")]
        [InlineData(SubmissionResponse.Status.Duplicate, "400")]
        [InlineData(SubmissionResponse.Status.Cancelled, "500")]
        [InlineData(SubmissionResponse.Status.Successful, null)]
        public void SetSubmissionResponse_WritesTheAnswerCodeBackToTheVatEntry(SubmissionResponse.Status status, string code)
        {
            var adapter = new Adapter();
            var uk1 = SignIn(adapter, null, Password).First();
            var period = Period(adapter.GetCompanyVATPeriods(uk1), "VFE2");

            adapter.SetSubmissionResponse(uk1, period, new SubmissionResponse { OnlineSubmissionStatus = status, FormBundleNumber = "FB-77" });

            // Read from the server's data file, so the check covers the write from adapter through
            // server to disk.
            var entry = JArray.Parse(File.ReadAllText(DataFile("vatentries.json"))).Single(e => (string)e["VATENTNUM"] == "VFE2");
            Assert.Equal(code, (string)entry["SVA"]);
            // On success nothing is sent; otherwise the whole response goes along.
            Assert.Equal(code == null ? null : "FB-77", (string)(entry["SUBMISSION"] == null ? null : JObject.Parse((string)entry["SUBMISSION"])["FormBundleNumber"]));
        }

        [Fact]
        public void SetSubmissionResponse_ReportsAnAnswerTheVatEntryDidNotTake()
        {
            var adapter = new Adapter();
            var uk1 = SignIn(adapter, null, Password).First();
            var period = new VATPeriod { Identifier = new PeriodIdentifier { X3Identifier = "NOSUCH" } };

            var ex = Assert.Throws<InvalidOperationException>(() =>
                adapter.SetSubmissionResponse(uk1, period, new SubmissionResponse { OnlineSubmissionStatus = SubmissionResponse.Status.Failed }));
            Assert.Contains("VAT entry NOSUCH does not exist", ex.Message);
        }
    }
}
