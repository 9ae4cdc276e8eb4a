/*
 * Drives MainForm through its private controls, read by field name through Get; each button or
 * menu click runs inside Do, which answers every modal dialog with the next queued action and
 * records its text in Shown. The tests cover choosing adapters and refusing unlicensed ones,
 * adding and removing companies with summed boxes and clash warnings, submitting with archive
 * files and the coordinator store, browsing past submissions, About, and the ways of closing.
 * xUnit makes a new instance for each test, so the constructor rewrites the hand-off file every
 * time and each test builds its own form with ShowWindow. TestLedgerAdapter.Calls is a static list
 * shared across tests and is cleared by the base constructor.
 */
using System;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using LanreMex.Interfaces;
using Xunit;

namespace LanreMex.Tests
{
    /// <summary>
    /// The window's jobs, behind the licence check: MainForm is built on an entitlement the test
    /// makes, as the start does with the one the check returns. The Calteza adapter (008) reads the
    /// hand-off file the test writes; the test ledger adapter gives the companies that clash.
    /// </summary>
    public class MainFormTests : WindowTestBase
    {
        /// <summary>
        /// Adapters are picked in the combo box by ProxyType, so this constant selects the Calteza
        /// adapter.
        /// </summary>
        private const string CaltezaName = LanreMex.Calteza.Adapter.ProxyTypeName;
        /// <summary>
        /// The clash question puts each clash on its own line in the same wording as the row
        /// tooltips, then a blank line before the question.
        /// </summary>
        private const string ClashQuestion = "The tax registration numbers are different.\nThe start dates for the selected VAT periods are different.\n"
            + "The end dates for the selected VAT periods are different.\n\nAre you sure that the details to be submitted are correct?";

        /// <summary>
        /// Boxes 6 and 7 are 500.99 and 200.50 in the hand-off file but show as 500.00 and 200.00,
        /// because boxes 6 to 9 are displayed truncated.
        /// </summary>
        private static readonly string[] CaltezaBoxes = N2(100.10m, 2m, 102.10m, 40m, 62.10m, 500m, 200m, 3m, 4m);
        /// <summary>
        /// This is what the nine labels show after the form is cleared by a successful submission
        /// or by New.
        /// </summary>
        private static readonly string[] EmptyBoxes = N2(0, 0, 0, 0, 0, 0, 0, 0, 0);

        /// <summary>
        /// Each test assigns this through ShowWindow before it touches any control.
        /// </summary>
        private MainForm _form;

        public MainFormTests()
        {
            // The default product version is 7.1; the licence theory rewrites the file with its
            // own version.
            WriteCaltezaHandOff();
        }

        private T Control<T>(string name) => Get<T>(_form, name);

        private DataGridView Selected => Control<DataGridView>("selectedCompaniesDataGridView");

        private void ChooseAdapter(string proxyType)
        {
            var comboBox = Control<ComboBox>("comboBoxAdapters");
            // Setting SelectedItem fires the form's selection handling, which can open a refusal
            // dialog, so it runs inside Do.
            Do(() => comboBox.SelectedItem = comboBox.Items.Cast<IAdapter>().Single(a => a.ProxyType == proxyType));
        }

        private void SelectRow(string grid, int row)
        {
            var dataGridView = Control<DataGridView>(grid);
            // Clearing first leaves exactly one row selected, which is the row the form acts on.
            dataGridView.ClearSelection();
            dataGridView.Rows[row].Selected = true;
        }

        /// <summary>Chooses the adapter and adds its first company, picking the first VAT period.</summary>
        private void AddCompany(string proxyType)
        {
            ChooseAdapter(proxyType);
            SelectRow("chooseCompaniesDataGridView", 0);
            // Adding opens a period dialog, and Pick(0) takes its first VAT period.
            Do(() => Control<Button>("addCompanyButton").PerformClick(), Pick(0));
        }

        /// <summary>
        /// Without answers, any dialog that opens is cancelled by Do.
        /// </summary>
        private void Submit(params Action<Form>[] answers) => Do(() => Control<Button>("submitVATReturnButton").PerformClick(), answers);

        private string[] BoxLabels() => Enumerable.Range(1, 9).Select(i => Control<Label>($"box{i}ValueLabel").Text).ToArray();

        private static string[] N2(params decimal[] values) => values.Select(v => v.ToString("N2")).ToArray();

        /// <summary>
        /// The folder is keyed by the hand-off tax number and the year and month of the period end,
        /// March 2024. An empty array comes back while the folder does not yet exist, so "nothing
        /// archived" can be asserted.
        /// </summary>
        private static string[] Archived(string pattern) =>
            Directory.Exists(ArchiveFolder("GB123456789", "202403")) ? Directory.GetFiles(ArchiveFolder("GB123456789", "202403"), pattern).Select(Path.GetFileName).ToArray() : new string[0];

        /// <summary>
        /// Results.txt is read from the Calteza working folder.
        /// </summary>
        private static string Results => File.ReadAllText(Path.Combine(CaltezaFolder, "Results.txt"));

        [Fact]
        public void ChooseAdapter_ClosesTheOldAdapterAndCompany_AndFillsTheCompanyGrid()
        {
            _form = ShowWindow(Entitlement());
            // The test ledger company is added first, so the adapter change has an adapter and a
            // company to close.
            AddCompany(TestLedgerAdapter.Name);

            ChooseAdapter(CaltezaName);

            // Changing adapter closes the added company before the adapter itself, in that order.
            Assert.Equal(new[] { "Close Northwind Ltd", "Close" }, TestLedgerAdapter.Calls);
            var companies = Control<DataGridView>("chooseCompaniesDataGridView").Rows.Cast<DataGridViewRow>();
            // The company grid is bound to AvailableCompany items from the newly chosen adapter.
            Assert.Equal(new[] { "Calteza Trading Ltd" }, companies.Select(r => ((AvailableCompany)r.DataBoundItem).CompanyName));
        }

        [Fact]
        public void ChooseAdapter_NotLicensed_ShowsTheRefusal_AndKeepsTheOldAdapter()
        {
            // Licensed for another module only; the test ledger needs no licence module.
            _form = ShowWindow(Entitlement("QuaviTia.MMD.MTDBridgeUtility.Other"));
            // The test ledger's LicenceModuleName is null, so it is accepted although the
            // entitlement covers another module only.
            ChooseAdapter(TestLedgerAdapter.Name);

            ChooseAdapter(CaltezaName);

            // The refusal is the only dialog shown.
            Assert.Equal(new[] { "This adapter is not licensed." }, Shown);
            // The old adapter is neither closed nor told anything.
            Assert.Empty(TestLedgerAdapter.Calls);
            // The grid still lists the test ledger's two companies.
            Assert.Equal(2, Control<DataGridView>("chooseCompaniesDataGridView").Rows.Count);
        }

        /// <summary>
        /// The rows show that module names match regardless of case and that a licence expiring
        /// today is still valid. With licensed version 7000.01, product 7.1 passes while 9.9 is
        /// refused. Expiry is reported before the version: the last row gets the expiry message
        /// although its version would also be refused.
        /// </summary>
        [Theory]
        [InlineData(CaltezaModule, 365, "1.00", "7.1", null)]
        [InlineData("quavitia.mmd.mtdbridgeutility.calteza.line500", 0, "7000.01", "7.1", null)]
        [InlineData("QuaviTia.MMD.MTDBridgeUtility.Other", 365, "1.00", "7.1", "This adapter is not licensed.")]
        [InlineData(CaltezaModule, -1, "1.00", "7.1", "Licence for MTD Submissions has expired:")]
        [InlineData(CaltezaModule, 365, "7000.01", "9.9", "This adapter is not licensed for your version of accounting software.")]
        [InlineData(CaltezaModule, -1, "7000.01", "9.9", "Licence for MTD Submissions has expired:")]
        public void ValidateAdapterLicence_RefusesUnlicensedExpiredAndOlderVersions(string module, int daysToExpiry, string licensedVersion, string productVersion, string refusal)
        {
            // The hand-off file is rewritten before the adapter is created, because the adapter
            // reads its product version from that file.
            WriteCaltezaHandOff(productVersion);
            _form = ShowWindow(Entitlement(module, licensedVersion, daysToExpiry));
            // ValidateAdapterLicence is private, so it is reached by reflection.
            var validate = typeof(MainForm).GetMethod("ValidateAdapterLicence", BindingFlags.NonPublic | BindingFlags.Instance);

            // MethodInfo.Invoke wraps a thrown exception in TargetInvocationException, so
            // InnerException holds the refusal; Record.Exception gives null when nothing is
            // thrown.
            var error = Record.Exception(() => validate.Invoke(_form, new object[] { new LanreMex.Calteza.Adapter() }))?.InnerException;

            // Only the text before the first '\r' is compared, because the expiry message goes on
            // to list each licence on further lines.
            Assert.Equal(refusal, error == null ? null : error.Message.Split('\r')[0]);
            // Every refusal must be a LicensingException.
            Assert.True(error == null || error is LanreMex.Licensing.LicensingException);
        }

        [Fact]
        public void AddCompanies_ShowTheirReturnsTotalsAndClashes_AndRemoveRecomputesTheTotals()
        {
            _form = ShowWindow(Entitlement());
            ChooseAdapter(CaltezaName);
            SelectRow("chooseCompaniesDataGridView", 0);
            string[] period = null;

            // The look callback reads the period dialog's first row before Pick selects it and
            // presses OK.
            Do(() => Control<Button>("addCompanyButton").PerformClick(), Pick(0, grid => period = Cells(grid.Rows[0])));

            // The period row shows start and end dates from the hand-off file and an empty third
            // column.
            Assert.Equal(new[] { "01/01/2024", "31/03/2024", "" }, period);
            Assert.Equal(CaltezaBoxes, BoxLabels());
            Assert.Equal("GB123456789", Control<TextBox>("taxRegistrationNumberTextBox").Text);
            // The company name box appears once a company has been added.
            Assert.True(Control<TextBox>("companyNameTextBox").Visible);

            // The second company, by double-click, comes from the other adapter with another
            // number and period: boxes add up (6 to 9 truncated after adding) and the columns clash.
            ChooseAdapter(TestLedgerAdapter.Name);
            SelectRow("chooseCompaniesDataGridView", 0);
            // The double-click handler is called directly with a null sender and cell (0, 0); it
            // opens the same period dialog as the add button.
            Do(() => typeof(MainForm).GetMethod("chooseCompaniesDataGridView_CellDoubleClick", BindingFlags.NonPublic | BindingFlags.Instance)
                .Invoke(_form, new object[] { null, new DataGridViewCellEventArgs(0, 0) }), Pick(0));

            // Worked sums: Box1 is 100.10 + 10.25 = 110.35, Box6 is 500.99 + 99.50 = 600.49 shown
            // as 600.00, and Box7 is 200.50 + 20.75 = 221.25 shown as 221.00.
            Assert.Equal(N2(110.35m, 2m, 112.35m, 45m, 67.35m, 600m, 221m, 3m, 4m), BoxLabels());
            // The company name stays that of the first company added.
            Assert.Equal("Calteza Trading Ltd", Control<TextBox>("companyNameTextBox").Text);
            Assert.Equal(new[] { "Calteza Trading Ltd", "Northwind Ltd" }, Selected.Rows.Cast<DataGridViewRow>().Select(r => Cells(r)[0]));
            // The second row carries one tooltip per clashing column; its first two cells have
            // none.
            Assert.Equal(new[] { "", "", "The tax registration numbers are different.", "The start dates for the selected VAT periods are different.",
                "The end dates for the selected VAT periods are different." }, Selected.Rows[1].Cells.Cast<DataGridViewCell>().Select(c => c.ToolTipText));
            // The first company's row is also highlighted in the clashing column.
            Assert.Equal(Color.Yellow, Selected.Rows[0].Cells[2].Style.BackColor);

            // Submitting asks about the clashes first; No sends nothing.
            Submit(Press(DialogResult.No));
            // The clash question is the last dialog, and answering No archives nothing.
            Assert.Equal(ClashQuestion, Shown.Last());
            Assert.Empty(Archived("*"));

            SelectRow("selectedCompaniesDataGridView", 0);
            // Removing the first company leaves only the test ledger's boxes, with 99.50 and 20.75
            // truncated to 99 and 20.
            Control<Button>("removeCompanyButton").PerformClick();

            Assert.Equal(N2(10.25m, 0, 10.25m, 5m, 5.25m, 99m, 20m, 0, 0), BoxLabels());
            // With one company left there is no clash, so the highlight returns to white.
            Assert.Equal(Color.White, Selected.Rows.Cast<DataGridViewRow>().Single().Cells[2].Style.BackColor);
        }

        [Fact]
        public void AddCompany_AlreadyAddedFromThisAdapterOrWithoutVATReturns_ShowsItsMessage_AndAddsNothing()
        {
            _form = ShowWindow(Entitlement());
            // Calteza's company and the test ledger's first are both numbered 1: another adapter's
            // company is added.
            AddCompany(CaltezaName);
            AddCompany(TestLedgerAdapter.Name);
            // Dialogs from the two additions are cleared so only the messages below are checked.
            Shown.Clear();

            // The choose grid still has its first row selected from the last addition, a company
            // already added from this adapter, so adding it again is refused.
            Do(() => Control<Button>("addCompanyButton").PerformClick());
            SelectRow("chooseCompaniesDataGridView", 1);
            // The second test ledger company has no VAT periods, so nothing can be picked and the
            // add stops with a message.
            Do(() => Control<Button>("addCompanyButton").PerformClick());

            Assert.Equal(new[] { "You can't add this as it has already been added to the list of selected companies.\n\nPlease choose a different company.",
                "No VAT returns found for this company." }, Shown);
            // Neither refused addition added a row.
            Assert.Equal(2, Selected.Rows.Count);
        }

        [Fact]
        public void Submit_ArchivesRequestAndResponse_TellsEachAdapter_AndClearsTheForm()
        {
            _form = ShowWindow(Entitlement());
            AddCompany(CaltezaName);
            AddCompany(TestLedgerAdapter.Name);

            // Yes answers the clash question, which the two companies raise.
            Submit(Press(DialogResult.Yes));

            var request = Archived("* Request.xml").Single();
            var response = Archived("* Response.xml").Single();
            // The request and response files share a prefix, and the response name puts
            // "Successful Response.xml" in place of "Request.xml".
            Assert.Equal(request.Replace("Request.xml", "Successful Response.xml"), response);
            // The submission id is the second space-separated word of the request file name.
            var submissionId = request.Split(' ')[1];
            Assert.Contains("GB123456789|2024-01-01|2024-03-31|", File.ReadAllText(CoordinatorStore));
            // The coordinator store line starts with tax number, start and end date, and ends with
            // the submission id.
            Assert.EndsWith("|" + submissionId + Environment.NewLine, File.ReadAllText(CoordinatorStore));
            Assert.StartsWith("Successful Submission\n\nChargeRefNumber:XV", Results);
            // The test ledger adapter is told the response along with its status.
            Assert.Contains("Response Northwind Ltd Successful", TestLedgerAdapter.Calls);
            Assert.Equal(0, Selected.Rows.Count);
            Assert.False(Control<TextBox>("companyNameTextBox").Visible);
            // A successful submission empties the selection, hides the company name and zeroes the
            // boxes.
            Assert.Equal(EmptyBoxes, BoxLabels());
        }

        [Fact]
        public void Submit_EditedDetails_AreWhatIsSentAndArchived()
        {
            _form = ShowWindow(Entitlement());
            AddCompany(CaltezaName);

            Control<TextBox>("taxRegistrationNumberTextBox").Text = "GB000000001";
            Control<DateTimePicker>("endDateDateTimePicker").Value = new DateTime(2024, 4, 30);
            // ValidateChildren raises validation on the edited controls before submitting, as
            // leaving them would.
            _form.ValidateChildren();
            Submit();

            // The archive folder follows the edited number and the edited end month, 202404.
            Assert.Single(Directory.GetFiles(ArchiveFolder("GB000000001", "202404"), "* Successful Response.xml"));
            Assert.StartsWith("GB000000001|2024-01-01|2024-04-30|", File.ReadAllText(CoordinatorStore));
        }

        [Fact]
        public void Submit_SamePeriodAgain_IsRefusedByTheCoordinator_AndTheReturnStays()
        {
            _form = ShowWindow(Entitlement());
            AddCompany(CaltezaName);
            Submit();

            AddCompany(CaltezaName);
            // The same tax number and period a second time are refused by the coordinator.
            Submit();

            // Both attempts archive a request, but only the second leaves a failed response.
            Assert.Single(Archived("* Failed Response.xml"));
            Assert.Equal(2, Archived("* Request.xml").Length);
            Assert.Equal("Submission Failed." + Environment.NewLine, Results);
            Assert.Equal(1, Selected.Rows.Count);
            // After a failure the company and its boxes stay, ready for another try.
            Assert.Equal(CaltezaBoxes, BoxLabels());
        }

        [Theory]
        [InlineData(false, "You can't submit the VAT Return because the following details are required:\n\nCompany Name")]
        [InlineData(true, "The start date can't be later than the end date.")]
        public void Submit_InvalidDetails_ShowsWhatIsWrong_AndSendsNothing(bool swapDates, string message)
        {
            _form = ShowWindow(Entitlement());
            AddCompany(CaltezaName);
            if (swapDates)
            {
                // A 1 April start is after the 31 March end from the hand-off file.
                _form.CombinedVATReturn.StartDate = new DateTime(2024, 4, 1);
            }
            else
            {
                // An empty company name is reported as a required detail.
                _form.CombinedVATReturn.CompanyName = "";
            }

            // OK dismisses the validation message.
            Submit(Press(DialogResult.OK));

            Assert.Equal(message, Shown.Last());
            Assert.Empty(Archived("*"));
        }

        [Fact]
        public void ViewHistorical_ListsTheArchivedSubmissionsWithTheirStatus_AndShowsOneReadOnly_UntilNew()
        {
            _form = ShowWindow(Entitlement());
            AddCompany(CaltezaName);
            Submit();
            AddCompany(CaltezaName);
            Submit();
            string[][] listed = null;

            // The historical dialog lists both submissions, and the row whose fourth column reads
            // "Successful" is picked whatever its position.
            Do(() => Get<ToolStripMenuItem>(_form, "viewHistoricalToolStripMenuItem").PerformClick(), dialog =>
            {
                var grid = dialog.Controls.OfType<DataGridView>().Single();
                listed = grid.Rows.Cast<DataGridViewRow>().Select(Cells).ToArray();
                Pick(listed.ToList().FindIndex(r => r[3] == "Successful"))(dialog);
            });

            // Sorting makes the check independent of the listing order.
            Assert.Equal(new[] { "Failed", "Successful" }, listed.Select(r => r[3]).OrderBy(s => s));
            // The first two columns hold the tax number and the period's month and year.
            Assert.All(listed, r => Assert.Equal(new[] { "GB123456789", "03/2024" }, r.Take(2)));
            Assert.Equal(CaltezaBoxes, BoxLabels());
            Assert.Equal("Calteza Trading Ltd", Control<TextBox>("companyNameTextBox").Text);
            // A historical return is shown read-only: the adapter choice and submit are disabled.
            Assert.True(Control<TextBox>("companyNameTextBox").ReadOnly);
            Assert.False(Control<ComboBox>("comboBoxAdapters").Enabled);
            Assert.False(Control<Button>("submitVATReturnButton").Enabled);
            Assert.Equal(1, Selected.Rows.Count);

            // New leaves read-only mode, clears the return and enables the controls again.
            Get<ToolStripMenuItem>(_form, "newToolStripMenuItem").PerformClick();

            Assert.Equal(EmptyBoxes, BoxLabels());
            Assert.Equal(0, Selected.Rows.Count);
            Assert.False(Control<TextBox>("companyNameTextBox").ReadOnly);
            Assert.True(Control<ComboBox>("comboBoxAdapters").Enabled);
        }

        [Fact]
        public void About_ShowsTheLicenceDetails()
        {
            _form = ShowWindow(Entitlement());
            string details = null;

            Do(() => Get<ToolStripMenuItem>(_form, "aboutToolStripMenuItem").PerformClick(),
                dialog => { details = dialog.Controls.OfType<TextBox>().Single().Text; Press(DialogResult.OK)(dialog); });

            Assert.Contains("Account number: ACC-42", details);
            Assert.Contains("Serial number: SN-0001", details);
            Assert.Contains(CaltezaModule, details);
        }

        [Theory]
        [InlineData("closeButton")]
        [InlineData("closeToolStripMenuItem")]
        [InlineData(null)]
        public void Close_ClosesTheCompanyThenTheAdapter(string control)
        {
            _form = ShowWindow(Entitlement());
            AddCompany(TestLedgerAdapter.Name);

            if (control == "closeButton")
            {
                Control<Button>(control).PerformClick();
            }
            else if (control != null)
            {
                Control<ToolStripMenuItem>(control).PerformClick();
            }
            else
            {
                _form.Close();
            }

            // Each way of closing shuts the company before the adapter.
            Assert.Equal(new[] { "Close Northwind Ltd", "Close" }, TestLedgerAdapter.Calls);
            Assert.False(_form.Visible);
        }
    }
}
