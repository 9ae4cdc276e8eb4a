/*
 * Main window for building and submitting a combined VAT return. The user picks an adapter, which
 * lists companies, then picks a company and one of its VAT periods in a dialog; the adapter's box
 * values are wrapped in a CompanyVATReturn and added to the shared CombinedVATReturn, whose totals
 * and details appear through data bindings. The form tracks the open adapter and company in
 * _adapter and _availableCompany. It always closes the company before its adapter, on a company
 * switch, an adapter switch or form closing. The bindings hold one CombinedVATReturn instance, so
 * replacing it needs ClearDataBindings before and ApplyDataBindings after. Submission validates in
 * a fixed order, writes a request XML, submits, writes a response XML under a
 * per-registration-number folder, and passes the response back to each return's adapter.
 */
using LanreMex.Interfaces;
using LanreMex.Licensing;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data.SqlTypes;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;

namespace LanreMex
{
    public class MainForm : Form
    {
        /// <summary>
        /// Caption of every message box, and the window title set in InitializeComponent.
        /// </summary>
        internal const string APPLICATION_NAME = "Contoso MTD Submissions Module";

        /// <summary>
        /// These three texts become cell tooltips on clashing columns; ValidateWarnings reads them
        /// back from the first row, so their wording is what the user confirms at submit time.
        /// </summary>
        private const string TAX_REGISTRATION_NUMBER_CLASH = "The tax registration numbers are different.";
        private const string PERIOD_START_DATE_CLASH = "The start dates for the selected VAT periods are different.";
        private const string PERIOD_END_DATE_CLASH = "The end dates for the selected VAT periods are different.";

        /// <summary>
        /// Standard numeric format with two decimals and group separators, so a box total of 1234.5
        /// shows as "1,234.50" under an English culture.
        /// </summary>
        private const string BOX_FORMATTING_2DP = "N2";

        /// <summary>
        /// Four-digit year, month, day, an underscore, then 24-hour hour and minute; SubmitForm
        /// passes one DateTime to both file writers, so a request and its response get the same
        /// prefix.
        /// </summary>
        public const string SUBMISSION_DATETIME_FORMAT = "yyyyMMdd_HHmm";
        /// <summary>
        /// Year and month digits of the return's EndDate; every submission whose period ends in the
        /// same month shares this subfolder.
        /// </summary>
        public const string SUBMISSION_SUBFOLDER_YEARMONTH_FORMAT = "yyyyMM";

        /// <summary>
        /// Path pieces used by GenerateDataFolderPath and SerialiseSubmissionResponse; being
        /// public, other code can rebuild the same paths.
        /// </summary>
        public const string SUBMISSIONS_FOLDER = "Submissions";
        public const string RESPONSE_XML = "Response.xml";

        /// <summary>
        /// Shared by all instances; close failures that are swallowed go only to this log, while
        /// HandleException also shows a message box.
        /// </summary>
        private static readonly Logger _logger = Logger.CreateLogger(typeof(MainForm));

        /// <summary>
        /// Adapter chosen in the combo box; replaced only by ChangeAdapter, and only after the new
        /// one passes the licence check.
        /// </summary>
        private IAdapter _adapter;
        /// <summary>
        /// Company last accepted by ChangeCompany; it stays open on _adapter until another company
        /// is chosen, the adapter changes or the form closes, and each of these closes it.
        /// </summary>
        private AvailableCompany _availableCompany;
        /// <summary>
        /// Backing field for the lazily created CombinedVATReturn; ClearForm sets it to null so the
        /// next read makes a fresh instance.
        /// </summary>
        private CombinedVATReturn _combinedVATReturn;

        /// <summary>
        /// Init runs before CustomerEntitlement is assigned, so nothing in Init can use the
        /// entitlement; ValidateAdapterLicence reads it only when an adapter is picked later.
        /// </summary>
        public MainForm(CustomerEntitlement customerEntitlement)
        {
            InitializeComponent();

            Init();

            CustomerEntitlement = customerEntitlement;
        }

        /// <summary>
        /// Errors here go to HandleException, so a failing adapter list or binding shows a message
        /// and the constructor still completes.
        /// </summary>
        private void Init()
        {
            try
            {
                // This assignment is process-wide: it sets the protocols for every later
                // ServicePointManager connection, not only those started from this form.
                System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls | System.Net.SecurityProtocolType.Tls11 | System.Net.SecurityProtocolType.Tls12;

                // Lets EnableDisableControls restyle these two boxes just by toggling ReadOnly.
                taxRegistrationNumberTextBox.ReadOnlyChanged += ConfigureTextBoxColours;
                companyNameTextBox.ReadOnlyChanged += ConfigureTextBoxColours;

                // The list shows each adapter's ProxyType as text, while SelectedItem stays the
                // IAdapter object itself.
                comboBoxAdapters.DisplayMember = "ProxyType";

                // Adapters appear in the order GetAdapters yields them; adding items does not
                // change the selection, so no adapter is opened yet.
                foreach (IAdapter adapter in Adapters.GetAdapters())
                {
                    comboBoxAdapters.Items.Add(adapter);
                }

                // Both grids rely on the columns built in InitializeComponent; without this, every
                // public property of the bound items would get its own column.
                chooseCompaniesDataGridView.AutoGenerateColumns = false;
                selectedCompaniesDataGridView.AutoGenerateColumns = false;

                // Reading CombinedVATReturn here creates the first instance, so the bindings have
                // an object from the start.
                ApplyDataBindings();
            }
            catch (Exception ex)
            {
                HandleException(ex, nameof(Init));
            }
        }

        /// <summary>
        /// Binds the nine box labels and four detail controls to the current CombinedVATReturn
        /// instance. A control property can only be bound once, so calling this twice without
        /// ClearDataBindings throws ArgumentException; ClearForm and
        /// viewHistoricalToolStripMenuItem_Click keep the clear-then-apply order.
        /// </summary>
        private void ApplyDataBindings()
        {
            // Formatting is enabled with format string N2; the null argument is the value shown
            // when the source property is null.
            box1ValueLabel.DataBindings.Add("Text", CombinedVATReturn, "CombinedBox1", true, DataSourceUpdateMode.OnPropertyChanged, null, BOX_FORMATTING_2DP);
            box2ValueLabel.DataBindings.Add("Text", CombinedVATReturn, "CombinedBox2", true, DataSourceUpdateMode.OnPropertyChanged, null, BOX_FORMATTING_2DP);
            box3ValueLabel.DataBindings.Add("Text", CombinedVATReturn, "CombinedBox3", true, DataSourceUpdateMode.OnPropertyChanged, null, BOX_FORMATTING_2DP);
            box4ValueLabel.DataBindings.Add("Text", CombinedVATReturn, "CombinedBox4", true, DataSourceUpdateMode.OnPropertyChanged, null, BOX_FORMATTING_2DP);
            box5ValueLabel.DataBindings.Add("Text", CombinedVATReturn, "CombinedBox5", true, DataSourceUpdateMode.OnPropertyChanged, null, BOX_FORMATTING_2DP);
            // Boxes 6 to 9 bind to the Truncated properties rather than plain totals; how they are
            // cut is decided in CombinedVATReturn.
            box6ValueLabel.DataBindings.Add("Text", CombinedVATReturn, "CombinedBox6Truncated", true, DataSourceUpdateMode.OnPropertyChanged, null, BOX_FORMATTING_2DP);
            box7ValueLabel.DataBindings.Add("Text", CombinedVATReturn, "CombinedBox7Truncated", true, DataSourceUpdateMode.OnPropertyChanged, null, BOX_FORMATTING_2DP);
            box8ValueLabel.DataBindings.Add("Text", CombinedVATReturn, "CombinedBox8Truncated", true, DataSourceUpdateMode.OnPropertyChanged, null, BOX_FORMATTING_2DP);
            box9ValueLabel.DataBindings.Add("Text", CombinedVATReturn, "CombinedBox9Truncated", true, DataSourceUpdateMode.OnPropertyChanged, null, BOX_FORMATTING_2DP);

            // These two use the short overload, so formatting is off and typed text is written
            // back when the box validates, usually on losing focus.
            companyNameTextBox.DataBindings.Add("Text", CombinedVATReturn, "CompanyName");
            taxRegistrationNumberTextBox.DataBindings.Add("Text", CombinedVATReturn, "TaxRegistrationNumber");
            // SqlDateTime.MinValue is the null value, used for display when StartDate or EndDate
            // is null.
            startDateDateTimePicker.DataBindings.Add("Value", CombinedVATReturn, "StartDate", true, DataSourceUpdateMode.OnPropertyChanged, SqlDateTime.MinValue);
            endDateDateTimePicker.DataBindings.Add("Value", CombinedVATReturn, "EndDate", true, DataSourceUpdateMode.OnPropertyChanged, SqlDateTime.MinValue);
        }

        /// <summary>
        /// Removes every binding ApplyDataBindings adds; without it, swapping CombinedVATReturn
        /// would leave controls reading and writing the old object, and re-adding would throw.
        /// </summary>
        private void ClearDataBindings()
        {
            box1ValueLabel.DataBindings.Clear();
            box2ValueLabel.DataBindings.Clear();
            box3ValueLabel.DataBindings.Clear();
            box4ValueLabel.DataBindings.Clear();
            box5ValueLabel.DataBindings.Clear();
            box6ValueLabel.DataBindings.Clear();
            box7ValueLabel.DataBindings.Clear();
            box8ValueLabel.DataBindings.Clear();
            box9ValueLabel.DataBindings.Clear();

            companyNameTextBox.DataBindings.Clear();
            taxRegistrationNumberTextBox.DataBindings.Clear();
            startDateDateTimePicker.DataBindings.Clear();
            endDateDateTimePicker.DataBindings.Clear();
        }

        /// <summary>
        /// Switches _adapter to the combo box selection. The licence check runs first and its
        /// LicensingException leaves this method at once, keeping the old adapter and company open
        /// and current. Otherwise the old company is closed before the old adapter, and close
        /// errors are only logged so the switch still completes. A null selection, as after
        /// ClearForm sets index -1, leaves _adapter unchanged.
        /// </summary>
        private void ChangeAdapter()
        {
            var oldAdapter = _adapter;

            var newAdapter = comboBoxAdapters.SelectedItem as IAdapter;
            if (newAdapter != null)
            {
                ValidateAdapterLicence(newAdapter);

                try
                {
                    if (oldAdapter != null)
                    {
                        if (_availableCompany != null)
                        {
                            oldAdapter.Close(_availableCompany);
                            // Cleared here because this company belongs to the old adapter;
                            // leaving it set would later close it through the new adapter.
                            _availableCompany = null;
                        }
                        oldAdapter.Close();
                    }
                }
                catch (Exception ex)
                {
                    _logger.Error("ChangeAdapter, oldAdapter.Close, error:" + ex.ToString());
                }

                _adapter = newAdapter;
            }
        }

        /// <summary>
        /// Reloads the company grid from the adapter now current. If ChangeAdapter throws on the
        /// licence check, the handler jumps to the catch and the grid keeps its earlier rows. The
        /// finally restores the cursor in every case.
        /// </summary>
        private void comboBoxAdapters_SelectedIndexChanged(object sender, EventArgs e)
        {
            try
            {
                Cursor = Cursors.WaitCursor;

                ChangeAdapter();

                if (_adapter != null)
                {
                    chooseCompaniesDataGridView.DataSource = null;
                    // A fresh BindingSource filled item by item takes any sequence the adapter
                    // returns and gives each row an AvailableCompany as DataBoundItem, which
                    // ChangeCompany casts back.
                    var bindingSource = new BindingSource();
                    foreach (var availableCompany in _adapter.GetAvailableCompanies())
                    {
                        bindingSource.Add(availableCompany);
                    }
                    chooseCompaniesDataGridView.DataSource = bindingSource;
                }
            }
            catch (Exception ex)
            {
                HandleException(ex, nameof(comboBoxAdapters_SelectedIndexChanged));
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }

        /// <summary>
        /// AdapterException messages are shown to the user as they are; any other exception shows a
        /// generic text, and only its Message, with no stack trace, is logged.
        /// </summary>
        private void HandleException(Exception ex, string method)
        {
            var adapterException = ex as AdapterException;
            if (adapterException != null)
            {
                _logger.Error(method + ", error: " + adapterException.Message);
                MessageBox.Show(adapterException.Message, APPLICATION_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1);
            }
            else
            {
                _logger.Error(method + ", error: " + ex.Message);
                MessageBox.Show("An unexpected error has occurred. Details are in the log file.", APPLICATION_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1);
            }
        }

        private void chooseExcelFileButton_Click(object sender, EventArgs e)
        {
            excelOpenFileDialog.ShowDialog();
        }

        /// <summary>
        /// Close raises FormClosing, where the open company and adapter are closed.
        /// </summary>
        private void closeButton_Click(object sender, EventArgs e)
        {
            try
            {
                Close();
            }
            catch (Exception ex)
            {
                HandleException(ex, nameof(closeButton_Click));
            }
        }

        /// <summary>
        /// Double-clicking any cell, header included, takes the same path as the button; AddCompany
        /// itself requires exactly one selected row.
        /// </summary>
        private void chooseCompaniesDataGridView_CellDoubleClick(object sender, DataGridViewCellEventArgs e)
        {
            try
            {
                AddCompany();
            }
            catch (Exception ex)
            {
                HandleException(ex, nameof(chooseCompaniesDataGridView_CellDoubleClick));
            }
        }

        private void addCompanyButton_Click(object sender, EventArgs e)
        {
            try
            {
                AddCompany();
            }
            catch (Exception ex)
            {
                HandleException(ex, nameof(addCompanyButton_Click));
            }
        }

        /// <summary>
        /// Makes the selected grid row the current company. AddCompany checks first that exactly
        /// one row is selected, so SelectedRows[0] exists. It returns false and changes nothing
        /// when ValidateAvailableCompany finds the company already listed; otherwise the previous
        /// company is closed and close errors are only logged.
        /// </summary>
        private bool ChangeCompany()
        {
            var returnValue = false;

            var oldCompany = _availableCompany;

            var newCompany = (AvailableCompany)chooseCompaniesDataGridView.SelectedRows[0].DataBoundItem;

            returnValue = ValidateAvailableCompany(newCompany);

            if (returnValue)
            {
                try
                {
                    if (oldCompany != null)
                    {
                        // _adapter is the adapter that opened oldCompany, because ChangeAdapter
                        // clears _availableCompany whenever the adapter changes.
                        _adapter.Close(oldCompany);
                    }
                }
                catch (Exception ex)
                {
                    _logger.Error("ChangeCompany, close oldCompany, error: " + ex.ToString());
                }

                _availableCompany = newCompany;
            }

            return returnValue;
        }

        /// <summary>
        /// Runs the add flow: accept the company, load its VAT periods, let the user pick one, load
        /// that period's boxes, and add the result to CombinedVATReturn. A null period list ends
        /// silently and an empty one shows a message. A cancelled dialog adds nothing, but the
        /// company stays current and open. Adapter exceptions propagate to the caller's
        /// HandleException.
        /// </summary>
        private void AddCompany()
        {
            if (_adapter != null && chooseCompaniesDataGridView.SelectedRows.Count == 1)
            {
                var changeCompanyOK = ChangeCompany();
                if (changeCompanyOK)
                {
                    CompanyVATPeriods companyVATPeriods = null;

                    try
                    {
                        // The finally restores the cursor even when the adapter throws.
                        Cursor = Cursors.WaitCursor;
                        companyVATPeriods = _adapter.GetCompanyVATPeriods(_availableCompany);
                    }
                    finally
                    {
                        Cursor = Cursors.Default;
                    }

                    if (companyVATPeriods != null)
                    {
                        // Count() walks the sequence; a null or empty VATPeriods both lead to the
                        // "No VAT returns" message.
                        if (companyVATPeriods.VATPeriods != null && companyVATPeriods.VATPeriods.Count() > 0)
                        {
                            // The using disposes the dialog after its chosen VATPeriod has been
                            // read twice, once for the box values and once for Populate.
                            using (var selectVATPeriodForm = new SelectVATPeriodsForm(companyVATPeriods))
                            {
                                var result = selectVATPeriodForm.ShowDialog();
                                if (DialogResult.OK.Equals(result))
                                {
                                    CompanyVATReturnBoxes companyVATReturnBoxes = null;

                                    try
                                    {
                                        Cursor = Cursors.WaitCursor;
                                        companyVATReturnBoxes = _adapter.GetCompanyVATReturn(_availableCompany, selectVATPeriodForm.VATPeriod);
                                    }
                                    finally
                                    {
                                        Cursor = Cursors.Default;
                                    }

                                    if (companyVATReturnBoxes != null)
                                    {
                                        var companyVATReturn = new CompanyVATReturn();

                                        // The return keeps the adapter it came from, so SubmitForm
                                        // can report to the right adapter after the combo box has
                                        // moved to another.
                                        companyVATReturn.Populate(_adapter, _availableCompany, companyVATPeriods, selectVATPeriodForm.VATPeriod, companyVATReturnBoxes);

                                        // Bound labels do not update here; RefreshBindings,
                                        // reached through RefreshSelectedCompanies, makes them
                                        // re-read the new totals.
                                        CombinedVATReturn.AddVATReturn(companyVATReturn);
                                    }

                                    // Runs even when GetCompanyVATReturn returned null, so the
                                    // grid and warnings are refreshed with nothing added.
                                    RefreshSelectedCompanies();
                                }
                            }
                        }
                        else
                        {
                            MessageBox.Show("No VAT returns found for this company.", APPLICATION_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Acts only with exactly one selected row whose item is a CompanyVATReturn; the company is
        /// removed from the list but not closed on its adapter.
        /// </summary>
        private void removeCompanyButton_Click(object sender, EventArgs e)
        {
            try
            {
                if (selectedCompaniesDataGridView.SelectedRows.Count == 1)
                {
                    var selectedCompanyVATReturn = selectedCompaniesDataGridView.SelectedRows[0].DataBoundItem as CompanyVATReturn;
                    if (selectedCompanyVATReturn != null)
                    {
                        CombinedVATReturn.RemoveVATReturn(selectedCompanyVATReturn);
                        RefreshSelectedCompanies();
                    }
                }
            }
            catch (Exception ex)
            {
                HandleException(ex, nameof(removeCompanyButton_Click));
            }
        }

        /// <summary>
        /// Setting DataSource to null first forces the grid to rebuild its rows even when
        /// CompanyVATReturns returns the same collection object, which would otherwise be taken as
        /// no change. Warning colours are stored on each cell, so they have to be applied after the
        /// rows are rebuilt, and the bindings are refreshed last.
        /// </summary>
        private void RefreshSelectedCompanies()
        {
            selectedCompaniesDataGridView.DataSource = null;
            selectedCompaniesDataGridView.DataSource = CombinedVATReturn.CompanyVATReturns;

            AddRemoveWarningIndicatorsForSelectedCompanies();
            ConfigureControlsForSelectedCompanyVATReturns();

            RefreshBindings();
        }

        /// <summary>
        /// Only shows the detail controls; hiding them is left to ClearForm and ClearFormAfterSave,
        /// so removing the last company leaves them visible.
        /// </summary>
        private void ConfigureControlsForSelectedCompanyVATReturns()
        {
            if (CombinedVATReturn.CompanyVATReturns.Any())
            {
                companyNameTextBox.Visible = true;
                taxRegistrationNumberTextBox.Visible = true;
                startDateDateTimePicker.Visible = true;
                endDateDateTimePicker.Visible = true;
            }
        }

        private void RefreshBindings()
        {
            // Every bound control re-reads its value from CombinedVATReturn. This picks up totals
            // changed by AddVATReturn or RemoveVATReturn.
            foreach (Binding binding in BindingContext[CombinedVATReturn].Bindings)
            {
                binding.ReadValue();
            }
        }

        /// <summary>
        /// With two or more returns, each of the three columns turns yellow only if its values
        /// differ; with registration numbers A, A and B, Distinct gives 2 values and the whole tax
        /// column is marked. With zero or one return all three columns go back to white. Equal
        /// columns need no reset, because RefreshSelectedCompanies has just rebuilt the rows with
        /// default styles.
        /// </summary>
        private void AddRemoveWarningIndicatorsForSelectedCompanies()
        {
            if (CombinedVATReturn.CompanyVATReturns.Count() > 1)
            {
                var companyVATReturns = CombinedVATReturn.CompanyVATReturns;
                if (companyVATReturns != null)
                {
                    // Distinct uses default string equality, which is ordinal and case-sensitive,
                    // so "gb1" and "GB1" count as a clash.
                    var taxRegistrationNumbers = companyVATReturns.Select(x => x.TaxRegistrationNumber).Distinct();
                    if (taxRegistrationNumbers.Count() > 1)
                    {
                        ColourCells(taxRegistrationNumberColumn, TAX_REGISTRATION_NUMBER_CLASH, true);
                    }

                    var startDates = companyVATReturns.Select(x => x.StartDate).Distinct();
                    if (startDates.Count() > 1)
                    {
                        ColourCells(startDateColumn, PERIOD_START_DATE_CLASH, true);
                    }

                    var endDates = companyVATReturns.Select(x => x.EndDate).Distinct();
                    if (endDates.Count() > 1)
                    {
                        ColourCells(endDateColumn, PERIOD_END_DATE_CLASH, true);
                    }
                }
            }
            else
            {
                ColourCells(taxRegistrationNumberColumn, string.Empty, false);
                ColourCells(startDateColumn, string.Empty, false);
                ColourCells(endDateColumn, string.Empty, false);
            }
        }

        /// <summary>
        /// Sets colour and tooltip on this column in every row, so any row can stand for the column
        /// later; a null column is ignored. White replaces the alternating row colour for these
        /// cells.
        /// </summary>
        private void ColourCells(DataGridViewTextBoxColumn column, string toolTipText, bool showWarning)
        {
            if (column != null)
            {
                foreach (DataGridViewRow row in selectedCompaniesDataGridView.Rows)
                {
                    selectedCompaniesDataGridView[column.Index, row.Index].Style.BackColor = showWarning ? Color.Yellow : Color.White;
                    selectedCompaniesDataGridView[column.Index, row.Index].ToolTipText = toolTipText;
                }
            }
        }

        /// <summary>
        /// Scans every selected row and returns false if the chosen company is already listed.
        /// </summary>
        private bool ValidateAvailableCompany(AvailableCompany availableCompany)
        {
            var validated = true;

            foreach (DataGridViewRow row in selectedCompaniesDataGridView.Rows)
            {
                var companyVATReturn = row.DataBoundItem as CompanyVATReturn;
                // A row is the same company only when it comes from the current adapter, as each
                // adapter numbers its companies on its own, and its Identifier is Equal, so a
                // reloaded company list still matches. The loop does not break, so the message is
                // shown once per matching row.
                if (companyVATReturn != null && companyVATReturn.ProxyType == _adapter.ProxyType && Equals(companyVATReturn.AvailableCompany.Identifier, availableCompany.Identifier))
                {
                    validated = false;
                    MessageBox.Show("You can't add this as it has already been added to the list of selected companies.\n\nPlease choose a different company.", APPLICATION_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1);
                }
            }

            return validated;
        }

        /// <summary>
        /// Assigned once in the constructor; used by the licence check, submission, the analytics
        /// call and the About box.
        /// </summary>
        public CustomerEntitlement CustomerEntitlement { get; private set; }

        /// <summary>
        /// Created on first read, so the bindings and all callers always get an instance; the
        /// private setter is used by ClearForm (null, then a fresh instance on next read) and by
        /// the historical view.
        /// </summary>
        public CombinedVATReturn CombinedVATReturn
        {
            get
            {
                if (_combinedVATReturn == null)
                {
                    _combinedVATReturn = new CombinedVATReturn();
                }
                return _combinedVATReturn;
            }
            private set
            {
                _combinedVATReturn = value;
            }
        }

        /// <summary>
        /// Validates, submits, passes the response to an analytics logging helper and clears the
        /// selection only when the status is Successful. Other statuses keep the companies listed
        /// so the user can try again. Errors from folder creation, serialisation or the coordinator
        /// reach HandleException.
        /// </summary>
        private void submitVATReturnButton_Click(object sender, EventArgs e)
        {
            try
            {
                if (ValidateForm())
                {
                    var response = SubmitForm();

                    // Runs before the status check, so unsuccessful submissions are logged as
                    // well.
                    GoogleAnalyticsHelper.LogToAnalytics(response, CombinedVATReturn.CompanyVATReturns, CustomerEntitlement);

                    if (SubmissionResponse.Status.Successful.Equals(response.OnlineSubmissionStatus))
                    {
                        ClearFormAfterSave();
                    }
                }
            }
            catch (Exception ex)
            {
                HandleException(ex, nameof(submitVATReturnButton_Click));
            }
        }

        /// <summary>
        /// Each check runs only if every earlier one passed, so the user sees at most one message;
        /// the Yes/No warning prompt comes last, after every hard error is cleared.
        /// </summary>
        private bool ValidateForm()
        {
            var valid = false;
            valid = IsFieldsVisible();
            if (valid)
            {
                valid = ValidateCompaniesList();
            }
            if (valid)
            {
                valid = ValidateMandatoryFields();
            }
            if (valid)
            {
                valid = ValidateDateFields();
            }
            if (valid)
            {
                valid = ValidateWarnings();
            }
            return valid;
        }

        /// <summary>
        /// The detail controls become visible only once a company is added or a historical return
        /// is loaded, so with none added this fails with no message.
        /// </summary>
        private bool IsFieldsVisible()
        {
            return companyNameTextBox.Visible || taxRegistrationNumberTextBox.Visible || startDateDateTimePicker.Visible || endDateDateTimePicker.Visible;
        }

        /// <summary>
        /// Starts with the "no returns" message and blanks it on the first row seen; with zero rows
        /// it stays, is shown, and the method returns false.
        /// </summary>
        private bool ValidateCompaniesList()
        {
            var returnValue = false;
            var errorMessage = "There are no company VAT Returns selected.\n\nPlease select a company VAT Return to be submitted.";

            foreach (DataGridViewRow row in selectedCompaniesDataGridView.Rows)
            {
                errorMessage = string.Empty;
                break;
            }

            if (string.IsNullOrEmpty(errorMessage))
            {
                returnValue = true;
            }
            else
            {
                MessageBox.Show(errorMessage, APPLICATION_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1);
            }

            return returnValue;
        }

        /// <summary>
        /// Any non-empty text from CombinedVATReturn is shown and blocks submission; null or empty
        /// means the fields passed.
        /// </summary>
        private bool ValidateMandatoryFields()
        {
            var returnValue = false;
            var errorMessage = string.Empty;

            errorMessage = CombinedVATReturn.ValidateMandatoryFields();

            if (string.IsNullOrEmpty(errorMessage))
            {
                returnValue = true;
            }
            else
            {
                MessageBox.Show(errorMessage, APPLICATION_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1);
            }

            return returnValue;
        }

        /// <summary>
        /// Same pattern as ValidateMandatoryFields, with the date checks made inside
        /// CombinedVATReturn.
        /// </summary>
        private bool ValidateDateFields()
        {
            var returnValue = false;
            var errorMessage = string.Empty;

            errorMessage = CombinedVATReturn.ValidateDateFields();

            if (string.IsNullOrEmpty(errorMessage))
            {
                returnValue = true;
            }
            else
            {
                MessageBox.Show(errorMessage, APPLICATION_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1);
            }

            return returnValue;
        }

        /// <summary>
        /// Rebuilds the clash warnings from the first row's cells, since ColourCells marks a column
        /// in all rows alike. Each yellow cell gives its tooltip, the texts are joined with new
        /// lines and a question is added. Only Yes returns true; with no yellow cells it returns
        /// true without asking.
        /// </summary>
        private bool ValidateWarnings()
        {
            var returnValue = false;
            var warningMessage = string.Empty;

            if (selectedCompaniesDataGridView.Rows.Count > 0)
            {
                var taxNumberRegWarningMessage = string.Empty;
                var startDateWarningMessage = string.Empty;
                var endDateWarningMessage = string.Empty;

                if (selectedCompaniesDataGridView[taxRegistrationNumberColumn.Index, 0].Style.BackColor == Color.Yellow)
                {
                    taxNumberRegWarningMessage = selectedCompaniesDataGridView[taxRegistrationNumberColumn.Index, 0].ToolTipText;
                }

                if (selectedCompaniesDataGridView[startDateColumn.Index, 0].Style.BackColor == Color.Yellow)
                {
                    startDateWarningMessage = selectedCompaniesDataGridView[startDateColumn.Index, 0].ToolTipText;
                }

                if (selectedCompaniesDataGridView[endDateColumn.Index, 0].Style.BackColor == Color.Yellow)
                {
                    endDateWarningMessage = selectedCompaniesDataGridView[endDateColumn.Index, 0].ToolTipText;
                }

                if (!(string.IsNullOrEmpty(taxNumberRegWarningMessage) && string.IsNullOrEmpty(startDateWarningMessage) && string.IsNullOrEmpty(endDateWarningMessage)))
                {
                    // Trace with no tax clash but start and end clashes: warningMessage starts
                    // empty, becomes the start text in the else-if, then gets "\n" plus the end
                    // text appended.
                    warningMessage = taxNumberRegWarningMessage;

                    if (!string.IsNullOrEmpty(warningMessage) && !string.IsNullOrEmpty(startDateWarningMessage))
                    {
                        warningMessage += "\n" + startDateWarningMessage;
                    }
                    else if (!string.IsNullOrEmpty(startDateWarningMessage))
                    {
                        warningMessage = startDateWarningMessage;
                    }

                    if (!string.IsNullOrEmpty(warningMessage) && !string.IsNullOrEmpty(endDateWarningMessage))
                    {
                        warningMessage += "\n" + endDateWarningMessage;
                    }
                    else if (!string.IsNullOrEmpty(endDateWarningMessage))
                    {
                        warningMessage = endDateWarningMessage;
                    }

                    warningMessage += "\n\nAre you sure that the details to be submitted are correct?";
                }
            }

            if (string.IsNullOrEmpty(warningMessage))
            {
                returnValue = true;
            }
            else
            {
                var dialogResult = MessageBox.Show(warningMessage, APPLICATION_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1);
                if (DialogResult.Yes.Equals(dialogResult))
                {
                    returnValue = true;
                }
            }

            return returnValue;
        }

        /// <summary>
        /// Writes the request file before submitting, so a record exists even if Submit throws.
        /// After that it writes the response file and passes the response to each return's own
        /// adapter. One DateTime names both files. A failing adapter shows a message but does not
        /// stop the others or change the returned response.
        /// </summary>
        private SubmissionResponse SubmitForm()
        {
            // The folder comes from the combined return's registration number and EndDate, so it
            // is created before anything is sent.
            var dataFolderPath = GenerateDataFolderPath(CombinedVATReturn);
            var submissionDateTime = DateTime.Now;

            SerialiseSubmissionRequest(dataFolderPath, submissionDateTime, CombinedVATReturn);

            var submissionCoordinator = SubmissionCoordinatorFactory.Create();

            var response = submissionCoordinator.Submit(CustomerEntitlement, CombinedVATReturn);

            SerialiseSubmissionResponse(dataFolderPath, response, submissionDateTime, CombinedVATReturn);

            foreach (var companyVATReturn in CombinedVATReturn.CompanyVATReturns)
            {
                try
                {
                    companyVATReturn.Adapter.SetSubmissionResponse(companyVATReturn.AvailableCompany, companyVATReturn.VATPeriod, response);
                }
                catch (Exception ex)
                {
                    HandleException(ex, nameof(SubmitForm));
                }
            }

            return response;
        }

        private string GenerateDataFolderPath(CombinedVATReturn combinedVATReturn)
        {
            // Files go under LocalApplicationData\Contoso\LanreMex\Submissions\<tax registration
            // number>\<yyyyMM of EndDate>. A null TaxRegistrationNumber makes Path.Combine throw
            // ArgumentNullException.
            var subFolderPath = Path.Combine(@"Contoso\LanreMex", SUBMISSIONS_FOLDER, combinedVATReturn.TaxRegistrationNumber, combinedVATReturn.EndDate.ToString(SUBMISSION_SUBFOLDER_YEARMONTH_FORMAT));
            // LocalApplicationData resolves per user; CreateDirectory makes any missing parent
            // folders and does nothing if the folder already exists.
            var filePath = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), subFolderPath);
            System.IO.Directory.CreateDirectory(filePath);

            return filePath;
        }

        private void SerialiseSubmissionRequest(string filePath, DateTime submissionDateTime, CombinedVATReturn combinedVATReturn)
        {
            // With SubmissionId 42 the name is "<timestamp> 42 Request.xml", the space-separated
            // parts in this order.
            var xmlFileName = Path.Combine(filePath, $"{submissionDateTime.ToString(SUBMISSION_DATETIME_FORMAT)} {combinedVATReturn.SubmissionId} Request.xml");
            SerialisationManager.Serialise(xmlFileName, typeof(CombinedVATReturn), combinedVATReturn);
        }

        private void SerialiseSubmissionResponse(string filePath, SubmissionResponse response, DateTime submissionDateTime, CombinedVATReturn combinedVATReturn)
        {
            // The status sits between the id and Response.xml, e.g. "<timestamp> 42 Successful
            // Response.xml", so outcomes can be told apart by file name.
            var xmlFileName = Path.Combine(filePath, $"{submissionDateTime.ToString(SUBMISSION_DATETIME_FORMAT)} {combinedVATReturn.SubmissionId} {response.OnlineSubmissionStatus} {RESPONSE_XML}");
            SerialisationManager.Serialise(xmlFileName, typeof(SubmissionResponse), response);
        }

        /// <summary>
        /// Resets the screen to an empty return. CombinedVATReturn is nulled before the bindings
        /// are rebuilt, so ApplyDataBindings binds to a freshly created instance.
        /// </summary>
        private void ClearForm()
        {
            CombinedVATReturn = null;
            
            // This raises SelectedIndexChanged; ChangeAdapter ignores the null selection, so the
            // current adapter and company stay open, and a reload of the company grid is wiped a
            // few lines below.
            comboBoxAdapters.SelectedIndex = -1;

            ClearDataBindings();
            ApplyDataBindings();

            chooseCompaniesDataGridView.DataSource = null;
            selectedCompaniesDataGridView.DataSource = null;

            companyNameTextBox.Visible = false;
            taxRegistrationNumberTextBox.Visible = false;
            startDateDateTimePicker.Visible = false;
            endDateDateTimePicker.Visible = false;
        }

        /// <summary>
        /// Copies the rows' items to a list before removing them, since RemoveVATReturn changes the
        /// collection the grid is bound to. After that the grid is refreshed, the detail controls
        /// hidden and the combined values reset.
        /// </summary>
        private void ClearFormAfterSave()
        {
            var companyVATReturns = new List<CompanyVATReturn>();
            foreach (DataGridViewRow row in selectedCompaniesDataGridView.Rows)
            {
                var companyVATReturn = row.DataBoundItem as CompanyVATReturn;
                companyVATReturns.Add(companyVATReturn);
            }
            foreach (var companyVATReturn in companyVATReturns)
            {
                CombinedVATReturn.RemoveVATReturn(companyVATReturn);
            }

            RefreshSelectedCompanies();

            companyNameTextBox.Visible = false;
            taxRegistrationNumberTextBox.Visible = false;
            startDateDateTimePicker.Visible = false;
            endDateDateTimePicker.Visible = false;

            CombinedVATReturn.ResetValues();
        }

        /// <summary>
        /// true for a new editable return, false when a historical one is shown read-only; the
        /// ReadOnly changes also fire ConfigureTextBoxColours.
        /// </summary>
        private void EnableDisableControls(bool enabled)
        {
            comboBoxAdapters.Enabled = enabled;
            addCompanyButton.Enabled = enabled;
            removeCompanyButton.Enabled = enabled;
            submitVATReturnButton.Enabled = enabled;

            companyNameTextBox.ReadOnly = !enabled;
            taxRegistrationNumberTextBox.ReadOnly = !enabled;
            startDateDateTimePicker.Enabled = enabled;
            endDateDateTimePicker.Enabled = enabled;
        }

        /// <summary>
        /// A read-only box gets a white background with grey text (RGB 109, 109, 109, full alpha)
        /// instead of the default read-only look; an editable one goes back to system window
        /// colours.
        /// </summary>
        private void ConfigureTextBoxColours(object sender, System.EventArgs e)
        {
            var textBox = sender as TextBox;
            if (textBox != null)
            {
                if (textBox.ReadOnly)
                {
                    textBox.BackColor = Color.White;
                    textBox.ForeColor = Color.FromArgb(255, 109, 109, 109);
                }
                else
                {
                    textBox.BackColor = SystemColors.Window;
                    textBox.ForeColor = SystemColors.WindowText;
                }
            }
        }

        /// <summary>
        /// Closes the open company before the adapter; errors are only logged and e.Cancel is never
        /// set, so closing always goes ahead.
        /// </summary>
        private void MainForm_FormClosing(object sender, FormClosingEventArgs e)
        {
            try
            {
                if (_adapter != null)
                {
                    if (_availableCompany != null)
                    {
                        _adapter.Close(_availableCompany);
                    }
                    _adapter.Close();
                }
            }
            catch (Exception ex)
            {
                _logger.Error("FormClosing, close adapter/company" + ex.ToString());
            }
        }

        /// <summary>
        /// Throws LicensingException unless the adapter is licensed; an adapter with an empty
        /// LicenceModuleName needs no licence. It takes the first module, across all software
        /// entitlements, whose Name matches ignoring case, and breaks out of both loops there. The
        /// module's software entitlement must not have expired. LicenceCompareVersion on the
        /// licensed version must then not be negative; zero or positive passes.
        /// </summary>
        private void ValidateAdapterLicence(IAdapter adapter)
        {
            var licencedModuleName = adapter.LicenceModuleName;
            if (!string.IsNullOrEmpty(licencedModuleName))
            {
                SoftwareEntitlement softwareEntitlement = null;
                ModuleEntitlement moduleEntitlement = null;
                foreach (var se in CustomerEntitlement.SoftwareEntitlements)
                {
                    foreach (var me in se.Modules)
                    {
                        if (string.Compare(licencedModuleName, me.Name, StringComparison.InvariantCultureIgnoreCase) == 0)
                        {
                            softwareEntitlement = se;
                            moduleEntitlement = me;
                            break;
                        }
                    }
                    if (moduleEntitlement != null)
                    {
                        break;
                    }
                }

                if (moduleEntitlement != null)
                {
                    if (softwareEntitlement != null && softwareEntitlement.HasExpired)
                    {
                        var message = CustomerEntitlement.GetSingleLicenceExpiredMessage(softwareEntitlement);
                        throw new LicensingException(message);
                    }

                    // What the sign means is up to the adapter; this code only rejects results
                    // below zero.
                    var licenceVersionCompare = adapter.LicenceCompareVersion(moduleEntitlement.LicensedVersion);
                    if (licenceVersionCompare < 0)
                    {
                        throw new LicensingException("This adapter is not licensed for your version of accounting software.");
                    }
                }
                else
                {
                    throw new LicensingException("This adapter is not licensed.");
                }
            }
        }

        private void closeToolStripMenuItem_Click(object sender, EventArgs e)
        {
            try
            {
                Close();
            }
            catch (Exception ex)
            {
                HandleException(ex, nameof(closeToolStripMenuItem_Click));
            }
        }

        private void newToolStripMenuItem_Click(object sender, EventArgs e)
        {
            try
            {
                ClearForm();
                EnableDisableControls(true);
            }
            catch (Exception ex)
            {
                HandleException(ex, nameof(newToolStripMenuItem_Click));
            }
        }

        /// <summary>
        /// Shows a past submission read-only. The file name is read before the dialog is disposed.
        /// On OK the form is cleared and locked, the request XML loaded, and the bindings moved to
        /// the loaded object. A failed load reaches HandleException with the form already cleared.
        /// </summary>
        private void viewHistoricalToolStripMenuItem_Click(object sender, EventArgs e)
        {
            try
            {
                var selectedHistoricalSubmissionFileName = string.Empty;

                var dialogResult = DialogResult.Cancel;

                using (var selectPreviousVATReturnForm = new SelectPreviousVATReturnForm())
                {
                    dialogResult = selectPreviousVATReturnForm.ShowDialog();
                    selectedHistoricalSubmissionFileName = selectPreviousVATReturnForm.SelectedHistoricalSubmissionFileName;
                }

                if (DialogResult.OK.Equals(dialogResult))
                {
                    ClearForm();
                    EnableDisableControls(false);

                    // Deseralise is the method's name as it stands; the file is read as a whole
                    // CombinedVATReturn.
                    var combinedVATReturn = (CombinedVATReturn)SerialisationManager.Deseralise(selectedHistoricalSubmissionFileName, typeof(CombinedVATReturn));

                    // ClearForm already bound the controls to a fresh instance; these bindings are
                    // dropped and re-added so they point at the loaded object.
                    ClearDataBindings();

                    CombinedVATReturn = combinedVATReturn;

                    ApplyDataBindings();

                    // Shows the loaded returns in the grid, marks clashes, shows the detail
                    // controls and refreshes the bound values.
                    RefreshSelectedCompanies();
                }
            }
            catch (Exception ex)
            {
                HandleException(ex, nameof(viewHistoricalToolStripMenuItem_Click));
            }
        }

        private void aboutToolStripMenuItem_Click(object sender, EventArgs e)
        {
            try
            {
                // The using disposes the About form once its modal dialog closes.
                using (var helpAboutForm = new HelpAboutForm(CustomerEntitlement))
                {
                    helpAboutForm.ShowDialog();
                }
            }
            catch (Exception ex)
            {
                HandleException(ex, nameof(aboutToolStripMenuItem_Click));
            }
        }

        /// <summary>
        /// Disposes the container when disposing is true and it is not null, then lets Form dispose
        /// the controls.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Builds the control tree, sets layout and styles, and wires the event handlers for the
        /// combo box, grid double-click, buttons, menu items and FormClosing. The detail text boxes
        /// and date pickers start hidden, and MinimumSize equals MaximumSize, so the window cannot
        /// be resized. Init runs after this, so every control exists before bindings are added.
        /// </summary>
        private void InitializeComponent()
        {
            var chooseCompaniesAlternatingRowsStyle = new DataGridViewCellStyle();
            var chooseCompaniesColumnHeadersStyle = new DataGridViewCellStyle();
            var chooseCompaniesDefaultCellStyle = new DataGridViewCellStyle();
            var chooseCompaniesRowHeadersStyle = new DataGridViewCellStyle();
            var selectedCompaniesAlternatingRowsStyle = new DataGridViewCellStyle();
            var selectedCompaniesColumnHeadersStyle = new DataGridViewCellStyle();
            var selectedCompaniesDefaultCellStyle = new DataGridViewCellStyle();
            var selectedCompaniesRowHeadersStyle = new DataGridViewCellStyle();
            var resources = new ComponentResourceManager(typeof(MainForm));
            comboBoxAdapters = new ComboBox();
            chooseAdapterGroupBox = new GroupBox();
            topLeftCompanyPanel = new Panel();
            selectCompanyPanel = new Panel();
            chooseCompaniesDataGridView = new DataGridView();
            companyNameColumn = new DataGridViewTextBoxColumn();
            addButtonPanel = new Panel();
            addCompanyButton = new Button();
            selectAdapterPanel = new Panel();
            selectAdapterLabel = new Label();
            mtdFormPanel = new Panel();
            submitVATReturnPanel = new Panel();
            mainPanel = new Panel();
            rightPanel = new Panel();
            showVATValuesPanel = new Panel();
            showVATValuesGroupBox = new GroupBox();
            vatReturnPanel = new Panel();
            topRightPanel = new Panel();
            detailsGroupBox = new GroupBox();
            detailsPanel = new Panel();
            endDateLabel = new Label();
            startDateLabel = new Label();
            taxRegistrationNumberLabel = new Label();
            companyNameLabel = new Label();
            selectAvailableCompaniesPanel = new Panel();
            selectCompaniesGroupBox = new GroupBox();
            chooseCompaniesMainPanel = new Panel();
            chooseCompaniesPanel = new Panel();
            chooseCompaniesListAndButtonPanel = new Panel();
            selectCompaniesListPanel = new Panel();
            chooseCompaniesInfoPanel = new Panel();
            leftPanel = new Panel();
            selectedCompaniesPanel = new Panel();
            selectedCompaniesGroupBox = new GroupBox();
            selectedCompaniesListPanel = new Panel();
            selectedCompaniesDataGridView = new DataGridView();
            selectedCompaniesButtonPanel = new Panel();
            removeCompanyButton = new Button();
            topLeftPanel = new Panel();
            buttonPanel = new Panel();
            closeButton = new Button();
            submitVATReturnButton = new Button();
            excelOpenFileDialog = new OpenFileDialog();
            mainBannerPanel = new Panel();
            logoPictureBox = new PictureBox();
            mainMenuStrip = new MenuStrip();
            fileToolStripMenuItem = new ToolStripMenuItem();
            newToolStripMenuItem = new ToolStripMenuItem();
            viewHistoricalToolStripMenuItem = new ToolStripMenuItem();
            toolStripSeparator1 = new ToolStripSeparator();
            closeToolStripMenuItem = new ToolStripMenuItem();
            helpToolStripMenuItem = new ToolStripMenuItem();
            aboutToolStripMenuItem = new ToolStripMenuItem();
            companyColumn = new DataGridViewTextBoxColumn();
            sourceColumn = new DataGridViewTextBoxColumn();
            taxRegistrationNumberColumn = new DataGridViewTextBoxColumn();
            startDateColumn = new DataGridViewTextBoxColumn();
            endDateColumn = new DataGridViewTextBoxColumn();
            box9DescriptionPanel = new VATBoxPanel();
            box9DescriptionLabel = new Label();
            box9RHSPanel = new VATBoxPanel();
            box9ValueLabel = new Label();
            box9NumberPanel = new VATBoxPanel();
            box9Label = new Label();
            box3DescriptionPanel = new VATBoxPanel();
            box3RHSPanel = new VATBoxPanel();
            box3ValueLabel = new Label();
            box3NumberPanel = new VATBoxPanel();
            box3Label = new Label();
            box3DescriptionLabel = new Label();
            box4DescriptionPanel = new VATBoxPanel();
            box4DescriptionLabel = new Label();
            box4RHSPanel = new VATBoxPanel();
            box4ValueLabel = new Label();
            box4NumberPanel = new VATBoxPanel();
            box4Label = new Label();
            box5DescriptionPanel = new VATBoxPanel();
            box5RHSPanel = new VATBoxPanel();
            box5ValueLabel = new Label();
            box5NumberPanel = new VATBoxPanel();
            box5Label = new Label();
            box5DescriptionLabel = new Label();
            box6DescriptionPanel = new VATBoxPanel();
            box6DescriptionLabel = new Label();
            box6RHSPanel = new VATBoxPanel();
            box6ValueLabel = new Label();
            box6NumberPanel = new VATBoxPanel();
            box6Label = new Label();
            box7DescriptionPanel = new VATBoxPanel();
            box7RHSPanel = new VATBoxPanel();
            box7ValueLabel = new Label();
            box7NumberPanel = new VATBoxPanel();
            box7Label = new Label();
            box7DescriptionLabel = new Label();
            box8DescriptionPanel = new VATBoxPanel();
            box8RHSPanel = new VATBoxPanel();
            box8ValueLabel = new Label();
            box8NumberPanel = new VATBoxPanel();
            box8Label = new Label();
            box8DescriptionLabel = new Label();
            box1DescriptionPanel = new VATBoxPanel();
            box1RHSPanel = new VATBoxPanel();
            box1ValueLabel = new Label();
            box1NumberPanel = new VATBoxPanel();
            box1Label = new Label();
            box1DescriptionLabel = new Label();
            box2DescriptionPanel = new VATBoxPanel();
            box2RHSPanel = new VATBoxPanel();
            box2ValueLabel = new Label();
            box2NumberPanel = new VATBoxPanel();
            box2Label = new Label();
            box2DescriptionLabel = new Label();
            companyNamePanel = new VATBoxPanel();
            companyNameTextBox = new TextBox();
            endDatePanel = new VATBoxPanel();
            endDateBorderlessPanel = new Panel();
            endDateDateTimePicker = new DateTimePicker();
            taxRegistrationNumberPanel = new VATBoxPanel();
            taxRegistrationNumberTextBox = new TextBox();
            startDatePanel = new VATBoxPanel();
            startDateBorderlessPanel = new Panel();
            startDateDateTimePicker = new DateTimePicker();
            chooseAdapterGroupBox.SuspendLayout();
            topLeftCompanyPanel.SuspendLayout();
            selectCompanyPanel.SuspendLayout();
            ((ISupportInitialize)chooseCompaniesDataGridView).BeginInit();
            addButtonPanel.SuspendLayout();
            selectAdapterPanel.SuspendLayout();
            mtdFormPanel.SuspendLayout();
            submitVATReturnPanel.SuspendLayout();
            mainPanel.SuspendLayout();
            rightPanel.SuspendLayout();
            showVATValuesPanel.SuspendLayout();
            showVATValuesGroupBox.SuspendLayout();
            vatReturnPanel.SuspendLayout();
            topRightPanel.SuspendLayout();
            detailsGroupBox.SuspendLayout();
            detailsPanel.SuspendLayout();
            selectAvailableCompaniesPanel.SuspendLayout();
            selectCompaniesGroupBox.SuspendLayout();
            chooseCompaniesMainPanel.SuspendLayout();
            chooseCompaniesPanel.SuspendLayout();
            chooseCompaniesListAndButtonPanel.SuspendLayout();
            leftPanel.SuspendLayout();
            selectedCompaniesPanel.SuspendLayout();
            selectedCompaniesGroupBox.SuspendLayout();
            selectedCompaniesListPanel.SuspendLayout();
            ((ISupportInitialize)selectedCompaniesDataGridView).BeginInit();
            selectedCompaniesButtonPanel.SuspendLayout();
            topLeftPanel.SuspendLayout();
            buttonPanel.SuspendLayout();
            mainBannerPanel.SuspendLayout();
            ((ISupportInitialize)logoPictureBox).BeginInit();
            mainMenuStrip.SuspendLayout();
            box9DescriptionPanel.SuspendLayout();
            box9RHSPanel.SuspendLayout();
            box9NumberPanel.SuspendLayout();
            box3DescriptionPanel.SuspendLayout();
            box3RHSPanel.SuspendLayout();
            box3NumberPanel.SuspendLayout();
            box4DescriptionPanel.SuspendLayout();
            box4RHSPanel.SuspendLayout();
            box4NumberPanel.SuspendLayout();
            box5DescriptionPanel.SuspendLayout();
            box5RHSPanel.SuspendLayout();
            box5NumberPanel.SuspendLayout();
            box6DescriptionPanel.SuspendLayout();
            box6RHSPanel.SuspendLayout();
            box6NumberPanel.SuspendLayout();
            box7DescriptionPanel.SuspendLayout();
            box7RHSPanel.SuspendLayout();
            box7NumberPanel.SuspendLayout();
            box8DescriptionPanel.SuspendLayout();
            box8RHSPanel.SuspendLayout();
            box8NumberPanel.SuspendLayout();
            box1DescriptionPanel.SuspendLayout();
            box1RHSPanel.SuspendLayout();
            box1NumberPanel.SuspendLayout();
            box2DescriptionPanel.SuspendLayout();
            box2RHSPanel.SuspendLayout();
            box2NumberPanel.SuspendLayout();
            companyNamePanel.SuspendLayout();
            endDatePanel.SuspendLayout();
            endDateBorderlessPanel.SuspendLayout();
            taxRegistrationNumberPanel.SuspendLayout();
            startDatePanel.SuspendLayout();
            startDateBorderlessPanel.SuspendLayout();
            SuspendLayout();
            // comboBoxAdapters
            comboBoxAdapters.DropDownStyle = ComboBoxStyle.DropDownList;
            comboBoxAdapters.FormattingEnabled = true;
            comboBoxAdapters.Location = new Point(5, 39);
            comboBoxAdapters.Name = "comboBoxAdapters";
            comboBoxAdapters.Size = new Size(184, 21);
            comboBoxAdapters.TabIndex = 0;
            comboBoxAdapters.SelectedIndexChanged += comboBoxAdapters_SelectedIndexChanged;
            // chooseAdapterGroupBox
            chooseAdapterGroupBox.Controls.Add(topLeftCompanyPanel);
            chooseAdapterGroupBox.Controls.Add(selectAdapterPanel);
            chooseAdapterGroupBox.Dock = DockStyle.Fill;
            chooseAdapterGroupBox.FlatStyle = FlatStyle.Flat;
            chooseAdapterGroupBox.Location = new Point(0, 0);
            chooseAdapterGroupBox.Name = "chooseAdapterGroupBox";
            chooseAdapterGroupBox.Padding = new Padding(5, 0, 10, 10);
            chooseAdapterGroupBox.Size = new Size(484, 283);
            chooseAdapterGroupBox.TabIndex = 0;
            chooseAdapterGroupBox.TabStop = false;
            chooseAdapterGroupBox.Text = "Application";
            // topLeftCompanyPanel
            topLeftCompanyPanel.Controls.Add(selectCompanyPanel);
            topLeftCompanyPanel.Controls.Add(addButtonPanel);
            topLeftCompanyPanel.Dock = DockStyle.Fill;
            topLeftCompanyPanel.Location = new Point(5, 88);
            topLeftCompanyPanel.Name = "topLeftCompanyPanel";
            topLeftCompanyPanel.Size = new Size(469, 185);
            topLeftCompanyPanel.TabIndex = 6;
            // selectCompanyPanel
            selectCompanyPanel.Controls.Add(chooseCompaniesDataGridView);
            selectCompanyPanel.Dock = DockStyle.Fill;
            selectCompanyPanel.Location = new Point(0, 0);
            selectCompanyPanel.Name = "selectCompanyPanel";
            selectCompanyPanel.Padding = new Padding(5, 0, 0, 7);
            selectCompanyPanel.Size = new Size(469, 162);
            selectCompanyPanel.TabIndex = 1;
            // chooseCompaniesDataGridView
            chooseCompaniesDataGridView.AllowUserToAddRows = false;
            chooseCompaniesDataGridView.AllowUserToDeleteRows = false;
            chooseCompaniesDataGridView.AllowUserToResizeRows = false;
            chooseCompaniesAlternatingRowsStyle.BackColor = Color.FromArgb(230, 232, 236);
            chooseCompaniesAlternatingRowsStyle.ForeColor = Color.FromArgb(30, 34, 40);
            chooseCompaniesDataGridView.AlternatingRowsDefaultCellStyle = chooseCompaniesAlternatingRowsStyle;
            chooseCompaniesDataGridView.BackgroundColor = Color.White;
            chooseCompaniesDataGridView.CellBorderStyle = DataGridViewCellBorderStyle.None;
            chooseCompaniesDataGridView.ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single;
            chooseCompaniesColumnHeadersStyle.Alignment = DataGridViewContentAlignment.MiddleLeft;
            chooseCompaniesColumnHeadersStyle.BackColor = Color.FromArgb(88, 93, 105);
            chooseCompaniesColumnHeadersStyle.Font = new Font("Segoe UI", 8.25f, FontStyle.Regular, GraphicsUnit.Point, 0);
            chooseCompaniesColumnHeadersStyle.ForeColor = Color.White;
            chooseCompaniesColumnHeadersStyle.SelectionBackColor = SystemColors.Highlight;
            chooseCompaniesColumnHeadersStyle.SelectionForeColor = SystemColors.HighlightText;
            chooseCompaniesColumnHeadersStyle.WrapMode = DataGridViewTriState.True;
            chooseCompaniesDataGridView.ColumnHeadersDefaultCellStyle = chooseCompaniesColumnHeadersStyle;
            chooseCompaniesDataGridView.ColumnHeadersHeight = 26;
            chooseCompaniesDataGridView.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing;
            chooseCompaniesDataGridView.Columns.AddRange(new DataGridViewColumn[] { companyNameColumn });
            chooseCompaniesDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft;
            chooseCompaniesDefaultCellStyle.BackColor = SystemColors.Window;
            chooseCompaniesDefaultCellStyle.Font = new Font("Segoe UI", 8.25f, FontStyle.Regular, GraphicsUnit.Point, 0);
            chooseCompaniesDefaultCellStyle.ForeColor = Color.FromArgb(30, 34, 40);
            chooseCompaniesDefaultCellStyle.SelectionBackColor = Color.FromArgb(164, 218, 255);
            chooseCompaniesDefaultCellStyle.SelectionForeColor = Color.FromArgb(30, 34, 40);
            chooseCompaniesDefaultCellStyle.WrapMode = DataGridViewTriState.False;
            chooseCompaniesDataGridView.DefaultCellStyle = chooseCompaniesDefaultCellStyle;
            chooseCompaniesDataGridView.Dock = DockStyle.Fill;
            chooseCompaniesDataGridView.EnableHeadersVisualStyles = false;
            chooseCompaniesDataGridView.GridColor = Color.White;
            chooseCompaniesDataGridView.Location = new Point(5, 0);
            chooseCompaniesDataGridView.MultiSelect = false;
            chooseCompaniesDataGridView.Name = "chooseCompaniesDataGridView";
            chooseCompaniesDataGridView.ReadOnly = true;
            chooseCompaniesDataGridView.RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.None;
            chooseCompaniesRowHeadersStyle.Alignment = DataGridViewContentAlignment.MiddleLeft;
            chooseCompaniesRowHeadersStyle.BackColor = SystemColors.Control;
            chooseCompaniesRowHeadersStyle.Font = new Font("Segoe UI", 8.25f, FontStyle.Regular, GraphicsUnit.Point, 0);
            chooseCompaniesRowHeadersStyle.ForeColor = Color.FromArgb(30, 34, 40);
            chooseCompaniesRowHeadersStyle.SelectionBackColor = SystemColors.Highlight;
            chooseCompaniesRowHeadersStyle.SelectionForeColor = SystemColors.HighlightText;
            chooseCompaniesRowHeadersStyle.WrapMode = DataGridViewTriState.True;
            chooseCompaniesDataGridView.RowHeadersDefaultCellStyle = chooseCompaniesRowHeadersStyle;
            chooseCompaniesDataGridView.RowHeadersVisible = false;
            chooseCompaniesDataGridView.SelectionMode = DataGridViewSelectionMode.FullRowSelect;
            chooseCompaniesDataGridView.Size = new Size(464, 155);
            chooseCompaniesDataGridView.StandardTab = true;
            chooseCompaniesDataGridView.TabIndex = 1;
            chooseCompaniesDataGridView.CellDoubleClick += chooseCompaniesDataGridView_CellDoubleClick;
            // companyNameColumn
            companyNameColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill;
            companyNameColumn.DataPropertyName = "CompanyName";
            companyNameColumn.HeaderText = "Company";
            companyNameColumn.Name = "companyNameColumn";
            companyNameColumn.ReadOnly = true;
            // addButtonPanel
            addButtonPanel.Controls.Add(addCompanyButton);
            addButtonPanel.Dock = DockStyle.Bottom;
            addButtonPanel.Location = new Point(0, 162);
            addButtonPanel.Name = "addButtonPanel";
            addButtonPanel.Padding = new Padding(10, 0, 0, 0);
            addButtonPanel.Size = new Size(469, 23);
            addButtonPanel.TabIndex = 21;
            // addCompanyButton
            addCompanyButton.FlatStyle = FlatStyle.Flat;
            addCompanyButton.Location = new Point(5, 0);
            addCompanyButton.Name = "addCompanyButton";
            addCompanyButton.Size = new Size(114, 23);
            addCompanyButton.TabIndex = 2;
            addCompanyButton.Text = "C&hoose Company";
            addCompanyButton.UseVisualStyleBackColor = true;
            addCompanyButton.Click += addCompanyButton_Click;
            // selectAdapterPanel
            selectAdapterPanel.Controls.Add(selectAdapterLabel);
            selectAdapterPanel.Controls.Add(comboBoxAdapters);
            selectAdapterPanel.Dock = DockStyle.Top;
            selectAdapterPanel.Location = new Point(5, 15);
            selectAdapterPanel.Name = "selectAdapterPanel";
            selectAdapterPanel.Size = new Size(469, 73);
            selectAdapterPanel.TabIndex = 0;
            // selectAdapterLabel
            selectAdapterLabel.Font = new Font("Segoe UI", 9f);
            selectAdapterLabel.Location = new Point(1, 12);
            selectAdapterLabel.Name = "selectAdapterLabel";
            selectAdapterLabel.Size = new Size(465, 21);
            selectAdapterLabel.TabIndex = 0;
            selectAdapterLabel.Text = "Choose the application and company that you want to submit your VAT return for:";
            // mtdFormPanel
            mtdFormPanel.Controls.Add(submitVATReturnPanel);
            mtdFormPanel.Controls.Add(buttonPanel);
            mtdFormPanel.Dock = DockStyle.Fill;
            mtdFormPanel.Location = new Point(0, 72);
            mtdFormPanel.Name = "mtdFormPanel";
            mtdFormPanel.Size = new Size(994, 598);
            mtdFormPanel.TabIndex = 1;
            // submitVATReturnPanel
            submitVATReturnPanel.Controls.Add(mainPanel);
            submitVATReturnPanel.Dock = DockStyle.Fill;
            submitVATReturnPanel.Location = new Point(0, 0);
            submitVATReturnPanel.Name = "submitVATReturnPanel";
            submitVATReturnPanel.Padding = new Padding(10);
            submitVATReturnPanel.Size = new Size(994, 558);
            submitVATReturnPanel.TabIndex = 0;
            // mainPanel
            mainPanel.Controls.Add(rightPanel);
            mainPanel.Controls.Add(selectAvailableCompaniesPanel);
            mainPanel.Controls.Add(leftPanel);
            mainPanel.Dock = DockStyle.Fill;
            mainPanel.Location = new Point(10, 10);
            mainPanel.Name = "mainPanel";
            mainPanel.Size = new Size(974, 538);
            mainPanel.TabIndex = 3;
            // rightPanel
            rightPanel.Controls.Add(showVATValuesPanel);
            rightPanel.Controls.Add(topRightPanel);
            rightPanel.Dock = DockStyle.Fill;
            rightPanel.Location = new Point(494, 0);
            rightPanel.Name = "rightPanel";
            rightPanel.Size = new Size(480, 538);
            rightPanel.TabIndex = 6;
            // showVATValuesPanel
            showVATValuesPanel.Controls.Add(showVATValuesGroupBox);
            showVATValuesPanel.Dock = DockStyle.Fill;
            showVATValuesPanel.Location = new Point(0, 144);
            showVATValuesPanel.Name = "showVATValuesPanel";
            showVATValuesPanel.Padding = new Padding(0, 6, 0, 0);
            showVATValuesPanel.Size = new Size(480, 394);
            showVATValuesPanel.TabIndex = 33;
            // showVATValuesGroupBox
            showVATValuesGroupBox.Controls.Add(vatReturnPanel);
            showVATValuesGroupBox.Dock = DockStyle.Fill;
            showVATValuesGroupBox.Location = new Point(0, 6);
            showVATValuesGroupBox.Name = "showVATValuesGroupBox";
            showVATValuesGroupBox.Padding = new Padding(2, 0, 3, 3);
            showVATValuesGroupBox.Size = new Size(480, 388);
            showVATValuesGroupBox.TabIndex = 0;
            showVATValuesGroupBox.TabStop = false;
            showVATValuesGroupBox.Text = "VAT Return";
            // vatReturnPanel
            vatReturnPanel.BackColor = Color.White;
            vatReturnPanel.Controls.Add(box9DescriptionPanel);
            vatReturnPanel.Controls.Add(box3DescriptionPanel);
            vatReturnPanel.Controls.Add(box4DescriptionPanel);
            vatReturnPanel.Controls.Add(box5DescriptionPanel);
            vatReturnPanel.Controls.Add(box6DescriptionPanel);
            vatReturnPanel.Controls.Add(box7DescriptionPanel);
            vatReturnPanel.Controls.Add(box8DescriptionPanel);
            vatReturnPanel.Controls.Add(box1DescriptionPanel);
            vatReturnPanel.Controls.Add(box2DescriptionPanel);
            vatReturnPanel.Dock = DockStyle.Fill;
            vatReturnPanel.Location = new Point(2, 15);
            vatReturnPanel.Name = "vatReturnPanel";
            vatReturnPanel.Size = new Size(475, 370);
            vatReturnPanel.TabIndex = 0;
            // topRightPanel
            topRightPanel.Controls.Add(detailsGroupBox);
            topRightPanel.Dock = DockStyle.Top;
            topRightPanel.Location = new Point(0, 0);
            topRightPanel.Name = "topRightPanel";
            topRightPanel.Size = new Size(480, 144);
            topRightPanel.TabIndex = 30;
            // detailsGroupBox
            detailsGroupBox.Controls.Add(companyNamePanel);
            detailsGroupBox.Controls.Add(detailsPanel);
            detailsGroupBox.Dock = DockStyle.Fill;
            detailsGroupBox.FlatStyle = FlatStyle.Flat;
            detailsGroupBox.Location = new Point(0, 0);
            detailsGroupBox.Margin = new Padding(7, 3, 3, 3);
            detailsGroupBox.Name = "detailsGroupBox";
            detailsGroupBox.Padding = new Padding(3, 0, 3, 3);
            detailsGroupBox.Size = new Size(480, 144);
            detailsGroupBox.TabIndex = 0;
            detailsGroupBox.TabStop = false;
            detailsGroupBox.Text = "Details to submit";
            // detailsPanel
            detailsPanel.Controls.Add(endDatePanel);
            detailsPanel.Controls.Add(taxRegistrationNumberPanel);
            detailsPanel.Controls.Add(endDateLabel);
            detailsPanel.Controls.Add(startDatePanel);
            detailsPanel.Controls.Add(startDateLabel);
            detailsPanel.Controls.Add(taxRegistrationNumberLabel);
            detailsPanel.Controls.Add(companyNameLabel);
            detailsPanel.Dock = DockStyle.Fill;
            detailsPanel.Location = new Point(3, 15);
            detailsPanel.Name = "detailsPanel";
            detailsPanel.Padding = new Padding(7, 6, 6, 5);
            detailsPanel.Size = new Size(474, 126);
            detailsPanel.TabIndex = 8;
            // endDateLabel
            endDateLabel.Font = new Font("Segoe UI", 9f);
            endDateLabel.Location = new Point(277, 94);
            endDateLabel.Name = "endDateLabel";
            endDateLabel.Size = new Size(85, 21);
            endDateLabel.TabIndex = 8;
            endDateLabel.Text = "End Date:";
            // startDateLabel
            startDateLabel.Font = new Font("Segoe UI", 9f);
            startDateLabel.Location = new Point(5, 94);
            startDateLabel.Name = "startDateLabel";
            startDateLabel.Size = new Size(103, 21);
            startDateLabel.TabIndex = 7;
            startDateLabel.Text = "Start Date:";
            // taxRegistrationNumberLabel
            taxRegistrationNumberLabel.Font = new Font("Segoe UI", 9f);
            taxRegistrationNumberLabel.Location = new Point(4, 45);
            taxRegistrationNumberLabel.Name = "taxRegistrationNumberLabel";
            taxRegistrationNumberLabel.Size = new Size(103, 34);
            taxRegistrationNumberLabel.TabIndex = 0;
            taxRegistrationNumberLabel.Text = "Tax Registration Number:";
            // companyNameLabel
            companyNameLabel.Font = new Font("Segoe UI", 8.5f);
            companyNameLabel.Location = new Point(3, 14);
            companyNameLabel.Name = "companyNameLabel";
            companyNameLabel.Size = new Size(105, 21);
            companyNameLabel.TabIndex = 6;
            companyNameLabel.Text = "Company Name:";
            // selectAvailableCompaniesPanel
            selectAvailableCompaniesPanel.Controls.Add(selectCompaniesGroupBox);
            selectAvailableCompaniesPanel.Location = new Point(625, 582);
            selectAvailableCompaniesPanel.Name = "selectAvailableCompaniesPanel";
            selectAvailableCompaniesPanel.Size = new Size(586, 398);
            selectAvailableCompaniesPanel.TabIndex = 9;
            // selectCompaniesGroupBox
            selectCompaniesGroupBox.Controls.Add(chooseCompaniesMainPanel);
            selectCompaniesGroupBox.Dock = DockStyle.Fill;
            selectCompaniesGroupBox.FlatStyle = FlatStyle.Flat;
            selectCompaniesGroupBox.Location = new Point(0, 0);
            selectCompaniesGroupBox.Name = "selectCompaniesGroupBox";
            selectCompaniesGroupBox.Padding = new Padding(3, 0, 3, 10);
            selectCompaniesGroupBox.Size = new Size(586, 398);
            selectCompaniesGroupBox.TabIndex = 0;
            selectCompaniesGroupBox.TabStop = false;
            selectCompaniesGroupBox.Text = "Companies";
            // chooseCompaniesMainPanel
            chooseCompaniesMainPanel.Controls.Add(chooseCompaniesPanel);
            chooseCompaniesMainPanel.Dock = DockStyle.Fill;
            chooseCompaniesMainPanel.Location = new Point(3, 15);
            chooseCompaniesMainPanel.Name = "chooseCompaniesMainPanel";
            chooseCompaniesMainPanel.Padding = new Padding(0, 0, 6, 0);
            chooseCompaniesMainPanel.Size = new Size(580, 373);
            chooseCompaniesMainPanel.TabIndex = 11;
            // chooseCompaniesPanel
            chooseCompaniesPanel.Controls.Add(chooseCompaniesListAndButtonPanel);
            chooseCompaniesPanel.Controls.Add(chooseCompaniesInfoPanel);
            chooseCompaniesPanel.Dock = DockStyle.Fill;
            chooseCompaniesPanel.Location = new Point(0, 0);
            chooseCompaniesPanel.Name = "chooseCompaniesPanel";
            chooseCompaniesPanel.Size = new Size(574, 373);
            chooseCompaniesPanel.TabIndex = 15;
            // chooseCompaniesListAndButtonPanel
            chooseCompaniesListAndButtonPanel.Controls.Add(selectCompaniesListPanel);
            chooseCompaniesListAndButtonPanel.Dock = DockStyle.Fill;
            chooseCompaniesListAndButtonPanel.Location = new Point(0, 33);
            chooseCompaniesListAndButtonPanel.Name = "chooseCompaniesListAndButtonPanel";
            chooseCompaniesListAndButtonPanel.Size = new Size(574, 340);
            chooseCompaniesListAndButtonPanel.TabIndex = 18;
            // selectCompaniesListPanel
            selectCompaniesListPanel.Dock = DockStyle.Fill;
            selectCompaniesListPanel.Location = new Point(0, 0);
            selectCompaniesListPanel.Name = "selectCompaniesListPanel";
            selectCompaniesListPanel.Padding = new Padding(6, 0, 0, 0);
            selectCompaniesListPanel.Size = new Size(574, 340);
            selectCompaniesListPanel.TabIndex = 19;
            // chooseCompaniesInfoPanel
            chooseCompaniesInfoPanel.Dock = DockStyle.Top;
            chooseCompaniesInfoPanel.Location = new Point(0, 0);
            chooseCompaniesInfoPanel.Name = "chooseCompaniesInfoPanel";
            chooseCompaniesInfoPanel.Size = new Size(574, 33);
            chooseCompaniesInfoPanel.TabIndex = 0;
            // leftPanel
            leftPanel.Controls.Add(selectedCompaniesPanel);
            leftPanel.Controls.Add(topLeftPanel);
            leftPanel.Dock = DockStyle.Left;
            leftPanel.Location = new Point(0, 0);
            leftPanel.Name = "leftPanel";
            leftPanel.Padding = new Padding(0, 0, 10, 0);
            leftPanel.Size = new Size(494, 538);
            leftPanel.TabIndex = 4;
            // selectedCompaniesPanel
            selectedCompaniesPanel.Controls.Add(selectedCompaniesGroupBox);
            selectedCompaniesPanel.Dock = DockStyle.Fill;
            selectedCompaniesPanel.Location = new Point(0, 283);
            selectedCompaniesPanel.Name = "selectedCompaniesPanel";
            selectedCompaniesPanel.Padding = new Padding(0, 5, 0, 0);
            selectedCompaniesPanel.Size = new Size(484, 255);
            selectedCompaniesPanel.TabIndex = 23;
            // selectedCompaniesGroupBox
            selectedCompaniesGroupBox.Controls.Add(selectedCompaniesListPanel);
            selectedCompaniesGroupBox.Controls.Add(selectedCompaniesButtonPanel);
            selectedCompaniesGroupBox.Dock = DockStyle.Fill;
            selectedCompaniesGroupBox.FlatStyle = FlatStyle.Flat;
            selectedCompaniesGroupBox.Location = new Point(0, 5);
            selectedCompaniesGroupBox.Margin = new Padding(7, 3, 3, 3);
            selectedCompaniesGroupBox.Name = "selectedCompaniesGroupBox";
            selectedCompaniesGroupBox.Padding = new Padding(5, 0, 10, 10);
            selectedCompaniesGroupBox.Size = new Size(484, 250);
            selectedCompaniesGroupBox.TabIndex = 24;
            selectedCompaniesGroupBox.TabStop = false;
            selectedCompaniesGroupBox.Text = "Selected companies";
            // selectedCompaniesListPanel
            selectedCompaniesListPanel.Controls.Add(selectedCompaniesDataGridView);
            selectedCompaniesListPanel.Dock = DockStyle.Fill;
            selectedCompaniesListPanel.Location = new Point(5, 15);
            selectedCompaniesListPanel.Name = "selectedCompaniesListPanel";
            selectedCompaniesListPanel.Padding = new Padding(5, 10, 0, 7);
            selectedCompaniesListPanel.Size = new Size(469, 202);
            selectedCompaniesListPanel.TabIndex = 25;
            // selectedCompaniesDataGridView
            selectedCompaniesDataGridView.AllowUserToAddRows = false;
            selectedCompaniesDataGridView.AllowUserToDeleteRows = false;
            selectedCompaniesDataGridView.AllowUserToResizeRows = false;
            selectedCompaniesAlternatingRowsStyle.BackColor = Color.FromArgb(230, 232, 236);
            selectedCompaniesAlternatingRowsStyle.ForeColor = Color.FromArgb(30, 34, 40);
            selectedCompaniesDataGridView.AlternatingRowsDefaultCellStyle = selectedCompaniesAlternatingRowsStyle;
            selectedCompaniesDataGridView.BackgroundColor = Color.White;
            selectedCompaniesDataGridView.CellBorderStyle = DataGridViewCellBorderStyle.None;
            selectedCompaniesDataGridView.ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single;
            selectedCompaniesColumnHeadersStyle.Alignment = DataGridViewContentAlignment.MiddleLeft;
            selectedCompaniesColumnHeadersStyle.BackColor = Color.FromArgb(88, 93, 105);
            selectedCompaniesColumnHeadersStyle.Font = new Font("Segoe UI", 8.25f, FontStyle.Regular, GraphicsUnit.Point, 0);
            selectedCompaniesColumnHeadersStyle.ForeColor = Color.White;
            selectedCompaniesColumnHeadersStyle.SelectionBackColor = SystemColors.Highlight;
            selectedCompaniesColumnHeadersStyle.SelectionForeColor = SystemColors.HighlightText;
            selectedCompaniesColumnHeadersStyle.WrapMode = DataGridViewTriState.True;
            selectedCompaniesDataGridView.ColumnHeadersDefaultCellStyle = selectedCompaniesColumnHeadersStyle;
            selectedCompaniesDataGridView.ColumnHeadersHeight = 26;
            selectedCompaniesDataGridView.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing;
            selectedCompaniesDataGridView.Columns.AddRange(new DataGridViewColumn[] { companyColumn, sourceColumn, taxRegistrationNumberColumn, startDateColumn, endDateColumn });
            selectedCompaniesDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft;
            selectedCompaniesDefaultCellStyle.BackColor = SystemColors.Window;
            selectedCompaniesDefaultCellStyle.Font = new Font("Segoe UI", 8.25f, FontStyle.Regular, GraphicsUnit.Point, 0);
            selectedCompaniesDefaultCellStyle.ForeColor = Color.FromArgb(30, 34, 40);
            selectedCompaniesDefaultCellStyle.SelectionBackColor = Color.FromArgb(164, 218, 255);
            selectedCompaniesDefaultCellStyle.SelectionForeColor = Color.FromArgb(30, 34, 40);
            selectedCompaniesDefaultCellStyle.WrapMode = DataGridViewTriState.False;
            selectedCompaniesDataGridView.DefaultCellStyle = selectedCompaniesDefaultCellStyle;
            selectedCompaniesDataGridView.Dock = DockStyle.Fill;
            selectedCompaniesDataGridView.EnableHeadersVisualStyles = false;
            selectedCompaniesDataGridView.GridColor = Color.White;
            selectedCompaniesDataGridView.Location = new Point(5, 10);
            selectedCompaniesDataGridView.Name = "selectedCompaniesDataGridView";
            selectedCompaniesDataGridView.ReadOnly = true;
            selectedCompaniesDataGridView.RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.None;
            selectedCompaniesRowHeadersStyle.Alignment = DataGridViewContentAlignment.MiddleLeft;
            selectedCompaniesRowHeadersStyle.BackColor = SystemColors.Control;
            selectedCompaniesRowHeadersStyle.Font = new Font("Segoe UI", 8.25f, FontStyle.Regular, GraphicsUnit.Point, 0);
            selectedCompaniesRowHeadersStyle.ForeColor = Color.FromArgb(30, 34, 40);
            selectedCompaniesRowHeadersStyle.SelectionBackColor = SystemColors.Highlight;
            selectedCompaniesRowHeadersStyle.SelectionForeColor = SystemColors.HighlightText;
            selectedCompaniesRowHeadersStyle.WrapMode = DataGridViewTriState.True;
            selectedCompaniesDataGridView.RowHeadersDefaultCellStyle = selectedCompaniesRowHeadersStyle;
            selectedCompaniesDataGridView.RowHeadersVisible = false;
            selectedCompaniesDataGridView.SelectionMode = DataGridViewSelectionMode.FullRowSelect;
            selectedCompaniesDataGridView.Size = new Size(464, 185);
            selectedCompaniesDataGridView.StandardTab = true;
            selectedCompaniesDataGridView.TabIndex = 3;
            // selectedCompaniesButtonPanel
            selectedCompaniesButtonPanel.Controls.Add(removeCompanyButton);
            selectedCompaniesButtonPanel.Dock = DockStyle.Bottom;
            selectedCompaniesButtonPanel.Location = new Point(5, 217);
            selectedCompaniesButtonPanel.Name = "selectedCompaniesButtonPanel";
            selectedCompaniesButtonPanel.Size = new Size(469, 23);
            selectedCompaniesButtonPanel.TabIndex = 27;
            // removeCompanyButton
            removeCompanyButton.FlatStyle = FlatStyle.Flat;
            removeCompanyButton.Location = new Point(5, 0);
            removeCompanyButton.Name = "removeCompanyButton";
            removeCompanyButton.Size = new Size(114, 23);
            removeCompanyButton.TabIndex = 4;
            removeCompanyButton.Text = "&Remove Company";
            removeCompanyButton.UseVisualStyleBackColor = true;
            removeCompanyButton.Click += removeCompanyButton_Click;
            // topLeftPanel
            topLeftPanel.Controls.Add(chooseAdapterGroupBox);
            topLeftPanel.Dock = DockStyle.Top;
            topLeftPanel.Location = new Point(0, 0);
            topLeftPanel.Name = "topLeftPanel";
            topLeftPanel.Size = new Size(484, 283);
            topLeftPanel.TabIndex = 6;
            // buttonPanel
            buttonPanel.BackColor = Color.FromArgb(244, 245, 248);
            buttonPanel.Controls.Add(closeButton);
            buttonPanel.Controls.Add(submitVATReturnButton);
            buttonPanel.Dock = DockStyle.Bottom;
            buttonPanel.Location = new Point(0, 558);
            buttonPanel.Name = "buttonPanel";
            buttonPanel.Padding = new Padding(10, 0, 10, 10);
            buttonPanel.Size = new Size(994, 40);
            buttonPanel.TabIndex = 43;
            // closeButton
            closeButton.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Right;
            closeButton.FlatStyle = FlatStyle.Flat;
            closeButton.Location = new Point(919, 9);
            closeButton.Name = "closeButton";
            closeButton.Size = new Size(65, 23);
            closeButton.TabIndex = 10;
            closeButton.Text = "&Close";
            closeButton.UseVisualStyleBackColor = false;
            closeButton.Click += closeButton_Click;
            // submitVATReturnButton
            submitVATReturnButton.BackColor = Color.FromArgb(37, 91, 199);
            submitVATReturnButton.FlatAppearance.BorderColor = Color.FromArgb(37, 91, 199);
            submitVATReturnButton.FlatStyle = FlatStyle.Flat;
            submitVATReturnButton.ForeColor = Color.White;
            submitVATReturnButton.Location = new Point(780, 9);
            submitVATReturnButton.Margin = new Padding(0);
            submitVATReturnButton.Name = "submitVATReturnButton";
            submitVATReturnButton.Size = new Size(131, 23);
            submitVATReturnButton.TabIndex = 9;
            submitVATReturnButton.Text = "&Submit VAT Return";
            submitVATReturnButton.UseVisualStyleBackColor = false;
            submitVATReturnButton.Click += submitVATReturnButton_Click;
            // excelOpenFileDialog
            excelOpenFileDialog.FileName = "openFileDialog1";
            excelOpenFileDialog.RestoreDirectory = true;
            excelOpenFileDialog.SupportMultiDottedExtensions = true;
            // mainBannerPanel
            mainBannerPanel.BackColor = Color.FromArgb(60, 66, 79);
            mainBannerPanel.Controls.Add(logoPictureBox);
            mainBannerPanel.Dock = DockStyle.Top;
            mainBannerPanel.Location = new Point(0, 24);
            mainBannerPanel.Name = "mainBannerPanel";
            mainBannerPanel.Size = new Size(994, 48);
            mainBannerPanel.TabIndex = 0;
            // logoPictureBox
            logoPictureBox.Image = (Image)resources.GetObject("logoPictureBox.Image");
            logoPictureBox.Location = new Point(19, 12);
            logoPictureBox.Name = "logoPictureBox";
            logoPictureBox.Size = new Size(458, 34);
            logoPictureBox.TabIndex = 0;
            logoPictureBox.TabStop = false;
            // mainMenuStrip
            mainMenuStrip.BackColor = Color.WhiteSmoke;
            mainMenuStrip.Items.AddRange(new ToolStripItem[] { fileToolStripMenuItem, helpToolStripMenuItem });
            mainMenuStrip.Location = new Point(0, 0);
            mainMenuStrip.Name = "mainMenuStrip";
            mainMenuStrip.Size = new Size(994, 24);
            mainMenuStrip.TabIndex = 5;
            // fileToolStripMenuItem
            fileToolStripMenuItem.DropDownItems.AddRange(new ToolStripItem[] { newToolStripMenuItem, viewHistoricalToolStripMenuItem, toolStripSeparator1, closeToolStripMenuItem });
            fileToolStripMenuItem.Name = "fileToolStripMenuItem";
            fileToolStripMenuItem.Size = new Size(37, 20);
            fileToolStripMenuItem.Text = "&File";
            // newToolStripMenuItem
            newToolStripMenuItem.Name = "newToolStripMenuItem";
            newToolStripMenuItem.Size = new Size(152, 22);
            newToolStripMenuItem.Text = "&New";
            newToolStripMenuItem.Click += newToolStripMenuItem_Click;
            // viewHistoricalToolStripMenuItem
            viewHistoricalToolStripMenuItem.Name = "viewHistoricalToolStripMenuItem";
            viewHistoricalToolStripMenuItem.Size = new Size(152, 22);
            viewHistoricalToolStripMenuItem.Text = "&View Historical";
            viewHistoricalToolStripMenuItem.Click += viewHistoricalToolStripMenuItem_Click;
            // toolStripSeparator1
            toolStripSeparator1.Name = "toolStripSeparator1";
            toolStripSeparator1.Size = new Size(149, 6);
            // closeToolStripMenuItem
            closeToolStripMenuItem.Name = "closeToolStripMenuItem";
            closeToolStripMenuItem.Size = new Size(152, 22);
            closeToolStripMenuItem.Text = "&Close";
            closeToolStripMenuItem.Click += closeToolStripMenuItem_Click;
            // helpToolStripMenuItem
            helpToolStripMenuItem.DropDownItems.AddRange(new ToolStripItem[] { aboutToolStripMenuItem });
            helpToolStripMenuItem.Name = "helpToolStripMenuItem";
            helpToolStripMenuItem.Size = new Size(44, 20);
            helpToolStripMenuItem.Text = "&Help";
            // aboutToolStripMenuItem
            aboutToolStripMenuItem.Name = "aboutToolStripMenuItem";
            aboutToolStripMenuItem.Size = new Size(107, 22);
            aboutToolStripMenuItem.Text = "&About";
            aboutToolStripMenuItem.Click += aboutToolStripMenuItem_Click;
            // companyColumn
            companyColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.None;
            companyColumn.DataPropertyName = "CompanyName";
            companyColumn.HeaderText = "Company";
            companyColumn.Name = "companyColumn";
            companyColumn.ReadOnly = true;
            companyColumn.Width = 146;
            // sourceColumn
            sourceColumn.DataPropertyName = "ProxyType";
            sourceColumn.HeaderText = "Source";
            sourceColumn.Name = "sourceColumn";
            sourceColumn.ReadOnly = true;
            sourceColumn.Width = 95;
            // taxRegistrationNumberColumn
            taxRegistrationNumberColumn.DataPropertyName = "TaxRegistrationNumber";
            taxRegistrationNumberColumn.HeaderText = "Tax Reg No";
            taxRegistrationNumberColumn.Name = "taxRegistrationNumberColumn";
            taxRegistrationNumberColumn.ReadOnly = true;
            taxRegistrationNumberColumn.Width = 85;
            // startDateColumn
            startDateColumn.DataPropertyName = "StartDate";
            startDateColumn.HeaderText = "Start Date";
            startDateColumn.Name = "startDateColumn";
            startDateColumn.ReadOnly = true;
            startDateColumn.Width = 68;
            // endDateColumn
            endDateColumn.DataPropertyName = "EndDate";
            endDateColumn.HeaderText = "End Date";
            endDateColumn.Name = "endDateColumn";
            endDateColumn.ReadOnly = true;
            endDateColumn.Width = 68;
            // box9DescriptionPanel
            box9DescriptionPanel.BorderColor = Color.Green;
            box9DescriptionPanel.BorderStyle = BorderStyle.FixedSingle;
            box9DescriptionPanel.Controls.Add(box9DescriptionLabel);
            box9DescriptionPanel.Controls.Add(box9RHSPanel);
            box9DescriptionPanel.Location = new Point(7, 327);
            box9DescriptionPanel.Name = "box9DescriptionPanel";
            box9DescriptionPanel.Size = new Size(462, 36);
            box9DescriptionPanel.TabIndex = 8;
            // box9DescriptionLabel
            box9DescriptionLabel.Font = new Font("Segoe UI", 8.5f);
            box9DescriptionLabel.Location = new Point(3, 1);
            box9DescriptionLabel.Name = "box9DescriptionLabel";
            box9DescriptionLabel.Size = new Size(275, 32);
            box9DescriptionLabel.TabIndex = 3;
            box9DescriptionLabel.Text = "Total goods/related services acquisitions excluding VAT from EC members";
            box9DescriptionLabel.TextAlign = ContentAlignment.MiddleLeft;
            // box9RHSPanel
            box9RHSPanel.BorderColor = Color.Green;
            box9RHSPanel.Controls.Add(box9ValueLabel);
            box9RHSPanel.Controls.Add(box9NumberPanel);
            box9RHSPanel.Dock = DockStyle.Right;
            box9RHSPanel.Location = new Point(326, 0);
            box9RHSPanel.Name = "box9RHSPanel";
            box9RHSPanel.Size = new Size(134, 34);
            box9RHSPanel.TabIndex = 8;
            // box9ValueLabel
            box9ValueLabel.Font = new Font("Segoe UI", 9.5f);
            box9ValueLabel.Location = new Point(27, 3);
            box9ValueLabel.Name = "box9ValueLabel";
            box9ValueLabel.Size = new Size(104, 26);
            box9ValueLabel.TabIndex = 42;
            box9ValueLabel.Text = "0.00";
            box9ValueLabel.TextAlign = ContentAlignment.MiddleRight;
            // box9NumberPanel
            box9NumberPanel.BackColor = Color.Green;
            box9NumberPanel.BorderColor = Color.Green;
            box9NumberPanel.Controls.Add(box9Label);
            box9NumberPanel.Dock = DockStyle.Left;
            box9NumberPanel.ForeColor = Color.Green;
            box9NumberPanel.Location = new Point(0, 0);
            box9NumberPanel.Name = "box9NumberPanel";
            box9NumberPanel.Size = new Size(25, 34);
            box9NumberPanel.TabIndex = 3;
            // box9Label
            box9Label.Font = new Font("Segoe UI", 11.25f, FontStyle.Bold, GraphicsUnit.Point, 0);
            box9Label.ForeColor = Color.White;
            box9Label.Location = new Point(4, 4);
            box9Label.Name = "box9Label";
            box9Label.Size = new Size(15, 26);
            box9Label.TabIndex = 2;
            box9Label.Text = "9";
            box9Label.TextAlign = ContentAlignment.MiddleLeft;
            // box3DescriptionPanel
            box3DescriptionPanel.BorderColor = Color.Green;
            box3DescriptionPanel.BorderStyle = BorderStyle.FixedSingle;
            box3DescriptionPanel.Controls.Add(box3RHSPanel);
            box3DescriptionPanel.Controls.Add(box3DescriptionLabel);
            box3DescriptionPanel.Location = new Point(7, 87);
            box3DescriptionPanel.Name = "box3DescriptionPanel";
            box3DescriptionPanel.Size = new Size(462, 36);
            box3DescriptionPanel.TabIndex = 2;
            // box3RHSPanel
            box3RHSPanel.BorderColor = Color.Green;
            box3RHSPanel.Controls.Add(box3ValueLabel);
            box3RHSPanel.Controls.Add(box3NumberPanel);
            box3RHSPanel.Dock = DockStyle.Right;
            box3RHSPanel.Location = new Point(326, 0);
            box3RHSPanel.Name = "box3RHSPanel";
            box3RHSPanel.Size = new Size(134, 34);
            box3RHSPanel.TabIndex = 8;
            // box3ValueLabel
            box3ValueLabel.Font = new Font("Segoe UI", 9.5f);
            box3ValueLabel.Location = new Point(27, 3);
            box3ValueLabel.Name = "box3ValueLabel";
            box3ValueLabel.Size = new Size(104, 26);
            box3ValueLabel.TabIndex = 0;
            box3ValueLabel.Text = "0.00";
            box3ValueLabel.TextAlign = ContentAlignment.MiddleRight;
            // box3NumberPanel
            box3NumberPanel.BackColor = Color.Green;
            box3NumberPanel.BorderColor = Color.Green;
            box3NumberPanel.Controls.Add(box3Label);
            box3NumberPanel.Dock = DockStyle.Left;
            box3NumberPanel.ForeColor = Color.Green;
            box3NumberPanel.Location = new Point(0, 0);
            box3NumberPanel.Name = "box3NumberPanel";
            box3NumberPanel.Size = new Size(25, 34);
            box3NumberPanel.TabIndex = 3;
            // box3Label
            box3Label.Font = new Font("Segoe UI", 11.25f, FontStyle.Bold, GraphicsUnit.Point, 0);
            box3Label.ForeColor = Color.White;
            box3Label.Location = new Point(4, 4);
            box3Label.Name = "box3Label";
            box3Label.Size = new Size(15, 26);
            box3Label.TabIndex = 2;
            box3Label.Text = "3";
            box3Label.TextAlign = ContentAlignment.MiddleLeft;
            // box3DescriptionLabel
            box3DescriptionLabel.Font = new Font("Segoe UI", 8.5f);
            box3DescriptionLabel.Location = new Point(3, 2);
            box3DescriptionLabel.Name = "box3DescriptionLabel";
            box3DescriptionLabel.Size = new Size(275, 30);
            box3DescriptionLabel.TabIndex = 3;
            box3DescriptionLabel.Text = "Total VAT due (the sum of boxes 1 and 2)";
            box3DescriptionLabel.TextAlign = ContentAlignment.MiddleLeft;
            // box4DescriptionPanel
            box4DescriptionPanel.BorderColor = Color.Green;
            box4DescriptionPanel.BorderStyle = BorderStyle.FixedSingle;
            box4DescriptionPanel.Controls.Add(box4DescriptionLabel);
            box4DescriptionPanel.Controls.Add(box4RHSPanel);
            box4DescriptionPanel.Location = new Point(7, 127);
            box4DescriptionPanel.Name = "box4DescriptionPanel";
            box4DescriptionPanel.Size = new Size(462, 36);
            box4DescriptionPanel.TabIndex = 3;
            // box4DescriptionLabel
            box4DescriptionLabel.Font = new Font("Segoe UI", 8.5f);
            box4DescriptionLabel.Location = new Point(3, 1);
            box4DescriptionLabel.Name = "box4DescriptionLabel";
            box4DescriptionLabel.Size = new Size(321, 32);
            box4DescriptionLabel.TabIndex = 1;
            box4DescriptionLabel.Text = "VAT reclaimed in this period on purchases and other inputs (including acquisitions from the EC)";
            box4DescriptionLabel.TextAlign = ContentAlignment.MiddleLeft;
            // box4RHSPanel
            box4RHSPanel.BorderColor = Color.Green;
            box4RHSPanel.Controls.Add(box4ValueLabel);
            box4RHSPanel.Controls.Add(box4NumberPanel);
            box4RHSPanel.Dock = DockStyle.Right;
            box4RHSPanel.Location = new Point(326, 0);
            box4RHSPanel.Name = "box4RHSPanel";
            box4RHSPanel.Size = new Size(134, 34);
            box4RHSPanel.TabIndex = 9;
            // box4ValueLabel
            box4ValueLabel.Font = new Font("Segoe UI", 9.5f);
            box4ValueLabel.Location = new Point(27, 3);
            box4ValueLabel.Name = "box4ValueLabel";
            box4ValueLabel.Size = new Size(104, 26);
            box4ValueLabel.TabIndex = 37;
            box4ValueLabel.Text = "0.00";
            box4ValueLabel.TextAlign = ContentAlignment.MiddleRight;
            // box4NumberPanel
            box4NumberPanel.BackColor = Color.Green;
            box4NumberPanel.BorderColor = Color.Green;
            box4NumberPanel.Controls.Add(box4Label);
            box4NumberPanel.Dock = DockStyle.Left;
            box4NumberPanel.ForeColor = Color.Green;
            box4NumberPanel.Location = new Point(0, 0);
            box4NumberPanel.Name = "box4NumberPanel";
            box4NumberPanel.Size = new Size(25, 34);
            box4NumberPanel.TabIndex = 3;
            // box4Label
            box4Label.Font = new Font("Segoe UI", 11.25f, FontStyle.Bold, GraphicsUnit.Point, 0);
            box4Label.ForeColor = Color.White;
            box4Label.Location = new Point(4, 4);
            box4Label.Name = "box4Label";
            box4Label.Size = new Size(15, 26);
            box4Label.TabIndex = 2;
            box4Label.Text = "4";
            box4Label.TextAlign = ContentAlignment.MiddleLeft;
            // box5DescriptionPanel
            box5DescriptionPanel.BackColor = Color.Green;
            box5DescriptionPanel.BorderColor = Color.Green;
            box5DescriptionPanel.BorderStyle = BorderStyle.FixedSingle;
            box5DescriptionPanel.Controls.Add(box5RHSPanel);
            box5DescriptionPanel.Controls.Add(box5DescriptionLabel);
            box5DescriptionPanel.Location = new Point(7, 167);
            box5DescriptionPanel.Name = "box5DescriptionPanel";
            box5DescriptionPanel.Size = new Size(462, 36);
            box5DescriptionPanel.TabIndex = 4;
            // box5RHSPanel
            box5RHSPanel.BackColor = Color.White;
            box5RHSPanel.BorderColor = Color.Green;
            box5RHSPanel.Controls.Add(box5ValueLabel);
            box5RHSPanel.Controls.Add(box5NumberPanel);
            box5RHSPanel.Dock = DockStyle.Right;
            box5RHSPanel.Location = new Point(326, 0);
            box5RHSPanel.Name = "box5RHSPanel";
            box5RHSPanel.Size = new Size(134, 34);
            box5RHSPanel.TabIndex = 7;
            // box5ValueLabel
            box5ValueLabel.Font = new Font("Segoe UI", 9.5f);
            box5ValueLabel.ForeColor = SystemColors.ControlText;
            box5ValueLabel.Location = new Point(27, 3);
            box5ValueLabel.Name = "box5ValueLabel";
            box5ValueLabel.Size = new Size(104, 26);
            box5ValueLabel.TabIndex = 38;
            box5ValueLabel.Text = "0.00";
            box5ValueLabel.TextAlign = ContentAlignment.MiddleRight;
            // box5NumberPanel
            box5NumberPanel.BackColor = Color.Green;
            box5NumberPanel.BorderColor = Color.Green;
            box5NumberPanel.Controls.Add(box5Label);
            box5NumberPanel.Dock = DockStyle.Left;
            box5NumberPanel.ForeColor = Color.Green;
            box5NumberPanel.Location = new Point(0, 0);
            box5NumberPanel.Name = "box5NumberPanel";
            box5NumberPanel.Size = new Size(25, 34);
            box5NumberPanel.TabIndex = 3;
            // box5Label
            box5Label.Font = new Font("Segoe UI", 11.25f, FontStyle.Bold, GraphicsUnit.Point, 0);
            box5Label.ForeColor = Color.White;
            box5Label.Location = new Point(4, 4);
            box5Label.Name = "box5Label";
            box5Label.Size = new Size(15, 26);
            box5Label.TabIndex = 2;
            box5Label.Text = "5";
            box5Label.TextAlign = ContentAlignment.MiddleLeft;
            // box5DescriptionLabel
            box5DescriptionLabel.Font = new Font("Segoe UI", 9f);
            box5DescriptionLabel.ForeColor = Color.White;
            box5DescriptionLabel.Location = new Point(3, 1);
            box5DescriptionLabel.Name = "box5DescriptionLabel";
            box5DescriptionLabel.Size = new Size(283, 32);
            box5DescriptionLabel.TabIndex = 0;
            box5DescriptionLabel.Text = "Net VAT to be paid to Customs or reclaimed by you (Difference between boxes 3 and 4)";
            box5DescriptionLabel.TextAlign = ContentAlignment.MiddleLeft;
            // box6DescriptionPanel
            box6DescriptionPanel.BorderColor = Color.Green;
            box6DescriptionPanel.BorderStyle = BorderStyle.FixedSingle;
            box6DescriptionPanel.Controls.Add(box6DescriptionLabel);
            box6DescriptionPanel.Controls.Add(box6RHSPanel);
            box6DescriptionPanel.Location = new Point(7, 207);
            box6DescriptionPanel.Name = "box6DescriptionPanel";
            box6DescriptionPanel.Size = new Size(462, 36);
            box6DescriptionPanel.TabIndex = 6;
            // box6DescriptionLabel
            box6DescriptionLabel.Font = new Font("Segoe UI", 9f);
            box6DescriptionLabel.Location = new Point(3, 1);
            box6DescriptionLabel.Name = "box6DescriptionLabel";
            box6DescriptionLabel.Size = new Size(275, 32);
            box6DescriptionLabel.TabIndex = 3;
            box6DescriptionLabel.Text = "Total value of sales and all other outputs excluding any VAT";
            box6DescriptionLabel.TextAlign = ContentAlignment.MiddleLeft;
            // box6RHSPanel
            box6RHSPanel.BorderColor = Color.Green;
            box6RHSPanel.Controls.Add(box6ValueLabel);
            box6RHSPanel.Controls.Add(box6NumberPanel);
            box6RHSPanel.Dock = DockStyle.Right;
            box6RHSPanel.Location = new Point(326, 0);
            box6RHSPanel.Name = "box6RHSPanel";
            box6RHSPanel.Size = new Size(134, 34);
            box6RHSPanel.TabIndex = 8;
            // box6ValueLabel
            box6ValueLabel.Font = new Font("Segoe UI", 9.5f);
            box6ValueLabel.Location = new Point(27, 3);
            box6ValueLabel.Name = "box6ValueLabel";
            box6ValueLabel.Size = new Size(104, 26);
            box6ValueLabel.TabIndex = 39;
            box6ValueLabel.Text = "0.00";
            box6ValueLabel.TextAlign = ContentAlignment.MiddleRight;
            // box6NumberPanel
            box6NumberPanel.BackColor = Color.Green;
            box6NumberPanel.BorderColor = Color.Green;
            box6NumberPanel.Controls.Add(box6Label);
            box6NumberPanel.Dock = DockStyle.Left;
            box6NumberPanel.ForeColor = Color.Green;
            box6NumberPanel.Location = new Point(0, 0);
            box6NumberPanel.Name = "box6NumberPanel";
            box6NumberPanel.Size = new Size(25, 34);
            box6NumberPanel.TabIndex = 3;
            // box6Label
            box6Label.Font = new Font("Segoe UI", 11.25f, FontStyle.Bold, GraphicsUnit.Point, 0);
            box6Label.ForeColor = Color.White;
            box6Label.Location = new Point(4, 4);
            box6Label.Name = "box6Label";
            box6Label.Size = new Size(15, 26);
            box6Label.TabIndex = 2;
            box6Label.Text = "6";
            box6Label.TextAlign = ContentAlignment.MiddleLeft;
            // box7DescriptionPanel
            box7DescriptionPanel.BorderColor = Color.Green;
            box7DescriptionPanel.BorderStyle = BorderStyle.FixedSingle;
            box7DescriptionPanel.Controls.Add(box7RHSPanel);
            box7DescriptionPanel.Controls.Add(box7DescriptionLabel);
            box7DescriptionPanel.Location = new Point(7, 247);
            box7DescriptionPanel.Name = "box7DescriptionPanel";
            box7DescriptionPanel.Size = new Size(462, 36);
            box7DescriptionPanel.TabIndex = 7;
            // box7RHSPanel
            box7RHSPanel.BorderColor = Color.Green;
            box7RHSPanel.Controls.Add(box7ValueLabel);
            box7RHSPanel.Controls.Add(box7NumberPanel);
            box7RHSPanel.Dock = DockStyle.Right;
            box7RHSPanel.Location = new Point(326, 0);
            box7RHSPanel.Name = "box7RHSPanel";
            box7RHSPanel.Size = new Size(134, 34);
            box7RHSPanel.TabIndex = 10;
            // box7ValueLabel
            box7ValueLabel.Font = new Font("Segoe UI", 9.5f);
            box7ValueLabel.Location = new Point(27, 3);
            box7ValueLabel.Name = "box7ValueLabel";
            box7ValueLabel.Size = new Size(104, 26);
            box7ValueLabel.TabIndex = 40;
            box7ValueLabel.Text = "0.00";
            box7ValueLabel.TextAlign = ContentAlignment.MiddleRight;
            // box7NumberPanel
            box7NumberPanel.BackColor = Color.Green;
            box7NumberPanel.BorderColor = Color.Green;
            box7NumberPanel.Controls.Add(box7Label);
            box7NumberPanel.Dock = DockStyle.Left;
            box7NumberPanel.ForeColor = Color.Green;
            box7NumberPanel.Location = new Point(0, 0);
            box7NumberPanel.Name = "box7NumberPanel";
            box7NumberPanel.Size = new Size(25, 34);
            box7NumberPanel.TabIndex = 3;
            // box7Label
            box7Label.Font = new Font("Segoe UI", 11.25f, FontStyle.Bold, GraphicsUnit.Point, 0);
            box7Label.ForeColor = Color.White;
            box7Label.Location = new Point(4, 4);
            box7Label.Name = "box7Label";
            box7Label.Size = new Size(15, 26);
            box7Label.TabIndex = 2;
            box7Label.Text = "7";
            box7Label.TextAlign = ContentAlignment.MiddleLeft;
            // box7DescriptionLabel
            box7DescriptionLabel.Font = new Font("Segoe UI", 8.5f);
            box7DescriptionLabel.Location = new Point(3, 1);
            box7DescriptionLabel.Name = "box7DescriptionLabel";
            box7DescriptionLabel.Size = new Size(275, 32);
            box7DescriptionLabel.TabIndex = 3;
            box7DescriptionLabel.Text = "Total value of purchases and all other inputs excluding any VAT";
            box7DescriptionLabel.TextAlign = ContentAlignment.MiddleLeft;
            // box8DescriptionPanel
            box8DescriptionPanel.BorderColor = Color.Green;
            box8DescriptionPanel.BorderStyle = BorderStyle.FixedSingle;
            box8DescriptionPanel.Controls.Add(box8RHSPanel);
            box8DescriptionPanel.Controls.Add(box8DescriptionLabel);
            box8DescriptionPanel.Location = new Point(7, 287);
            box8DescriptionPanel.Name = "box8DescriptionPanel";
            box8DescriptionPanel.Size = new Size(462, 36);
            box8DescriptionPanel.TabIndex = 8;
            // box8RHSPanel
            box8RHSPanel.BorderColor = Color.Green;
            box8RHSPanel.Controls.Add(box8ValueLabel);
            box8RHSPanel.Controls.Add(box8NumberPanel);
            box8RHSPanel.Dock = DockStyle.Right;
            box8RHSPanel.Location = new Point(326, 0);
            box8RHSPanel.Name = "box8RHSPanel";
            box8RHSPanel.Size = new Size(134, 34);
            box8RHSPanel.TabIndex = 10;
            // box8ValueLabel
            box8ValueLabel.Font = new Font("Segoe UI", 9.5f);
            box8ValueLabel.Location = new Point(27, 3);
            box8ValueLabel.Name = "box8ValueLabel";
            box8ValueLabel.Size = new Size(104, 26);
            box8ValueLabel.TabIndex = 41;
            box8ValueLabel.Text = "0.00";
            box8ValueLabel.TextAlign = ContentAlignment.MiddleRight;
            // box8NumberPanel
            box8NumberPanel.BackColor = Color.Green;
            box8NumberPanel.BorderColor = Color.Green;
            box8NumberPanel.Controls.Add(box8Label);
            box8NumberPanel.Dock = DockStyle.Left;
            box8NumberPanel.ForeColor = Color.Green;
            box8NumberPanel.Location = new Point(0, 0);
            box8NumberPanel.Name = "box8NumberPanel";
            box8NumberPanel.Size = new Size(25, 34);
            box8NumberPanel.TabIndex = 3;
            // box8Label
            box8Label.Font = new Font("Segoe UI", 11.25f, FontStyle.Bold, GraphicsUnit.Point, 0);
            box8Label.ForeColor = Color.White;
            box8Label.Location = new Point(4, 4);
            box8Label.Name = "box8Label";
            box8Label.Size = new Size(15, 26);
            box8Label.TabIndex = 2;
            box8Label.Text = "8";
            box8Label.TextAlign = ContentAlignment.MiddleLeft;
            // box8DescriptionLabel
            box8DescriptionLabel.Font = new Font("Segoe UI", 8.5f);
            box8DescriptionLabel.Location = new Point(3, 1);
            box8DescriptionLabel.Name = "box8DescriptionLabel";
            box8DescriptionLabel.Size = new Size(275, 32);
            box8DescriptionLabel.TabIndex = 3;
            box8DescriptionLabel.Text = "Total sales of goods/related services excluding VAT to EC members";
            box8DescriptionLabel.TextAlign = ContentAlignment.MiddleLeft;
            // box1DescriptionPanel
            box1DescriptionPanel.BorderColor = Color.Green;
            box1DescriptionPanel.BorderStyle = BorderStyle.FixedSingle;
            box1DescriptionPanel.Controls.Add(box1RHSPanel);
            box1DescriptionPanel.Controls.Add(box1DescriptionLabel);
            box1DescriptionPanel.ForeColor = Color.Green;
            box1DescriptionPanel.Location = new Point(7, 7);
            box1DescriptionPanel.Name = "box1DescriptionPanel";
            box1DescriptionPanel.Size = new Size(462, 36);
            box1DescriptionPanel.TabIndex = 0;
            // box1RHSPanel
            box1RHSPanel.BorderColor = Color.Green;
            box1RHSPanel.Controls.Add(box1ValueLabel);
            box1RHSPanel.Controls.Add(box1NumberPanel);
            box1RHSPanel.Dock = DockStyle.Right;
            box1RHSPanel.Location = new Point(326, 0);
            box1RHSPanel.Name = "box1RHSPanel";
            box1RHSPanel.Size = new Size(134, 34);
            box1RHSPanel.TabIndex = 6;
            // box1ValueLabel
            box1ValueLabel.Font = new Font("Segoe UI", 9.5f);
            box1ValueLabel.ForeColor = SystemColors.ControlText;
            box1ValueLabel.Location = new Point(27, 3);
            box1ValueLabel.Name = "box1ValueLabel";
            box1ValueLabel.Size = new Size(104, 26);
            box1ValueLabel.TabIndex = 1;
            box1ValueLabel.Text = "0.00";
            box1ValueLabel.TextAlign = ContentAlignment.MiddleRight;
            // box1NumberPanel
            box1NumberPanel.BackColor = Color.Green;
            box1NumberPanel.BorderColor = Color.Green;
            box1NumberPanel.Controls.Add(box1Label);
            box1NumberPanel.Dock = DockStyle.Left;
            box1NumberPanel.ForeColor = Color.Green;
            box1NumberPanel.Location = new Point(0, 0);
            box1NumberPanel.Name = "box1NumberPanel";
            box1NumberPanel.Size = new Size(25, 34);
            box1NumberPanel.TabIndex = 0;
            // box1Label
            box1Label.Font = new Font("Segoe UI", 11.25f, FontStyle.Bold, GraphicsUnit.Point, 0);
            box1Label.ForeColor = Color.White;
            box1Label.Location = new Point(4, 4);
            box1Label.Name = "box1Label";
            box1Label.Size = new Size(15, 26);
            box1Label.TabIndex = 0;
            box1Label.Text = "1";
            box1Label.TextAlign = ContentAlignment.MiddleLeft;
            // box1DescriptionLabel
            box1DescriptionLabel.Font = new Font("Segoe UI", 8.5f);
            box1DescriptionLabel.ForeColor = SystemColors.ControlText;
            box1DescriptionLabel.Location = new Point(3, 2);
            box1DescriptionLabel.Name = "box1DescriptionLabel";
            box1DescriptionLabel.Size = new Size(275, 30);
            box1DescriptionLabel.TabIndex = 2;
            box1DescriptionLabel.Text = "VAT due in this period on sales and other outputs";
            box1DescriptionLabel.TextAlign = ContentAlignment.MiddleLeft;
            // box2DescriptionPanel
            box2DescriptionPanel.BorderColor = Color.Green;
            box2DescriptionPanel.BorderStyle = BorderStyle.FixedSingle;
            box2DescriptionPanel.Controls.Add(box2RHSPanel);
            box2DescriptionPanel.Controls.Add(box2DescriptionLabel);
            box2DescriptionPanel.Location = new Point(7, 47);
            box2DescriptionPanel.Name = "box2DescriptionPanel";
            box2DescriptionPanel.Size = new Size(462, 36);
            box2DescriptionPanel.TabIndex = 1;
            // box2RHSPanel
            box2RHSPanel.BorderColor = Color.Green;
            box2RHSPanel.Controls.Add(box2ValueLabel);
            box2RHSPanel.Controls.Add(box2NumberPanel);
            box2RHSPanel.Dock = DockStyle.Right;
            box2RHSPanel.Location = new Point(326, 0);
            box2RHSPanel.Name = "box2RHSPanel";
            box2RHSPanel.Size = new Size(134, 34);
            box2RHSPanel.TabIndex = 8;
            // box2ValueLabel
            box2ValueLabel.Font = new Font("Segoe UI", 9.5f);
            box2ValueLabel.Location = new Point(27, 3);
            box2ValueLabel.Name = "box2ValueLabel";
            box2ValueLabel.Size = new Size(104, 26);
            box2ValueLabel.TabIndex = 0;
            box2ValueLabel.Text = "0.00";
            box2ValueLabel.TextAlign = ContentAlignment.MiddleRight;
            // box2NumberPanel
            box2NumberPanel.BackColor = Color.Green;
            box2NumberPanel.BorderColor = Color.Green;
            box2NumberPanel.Controls.Add(box2Label);
            box2NumberPanel.Dock = DockStyle.Left;
            box2NumberPanel.ForeColor = Color.Green;
            box2NumberPanel.Location = new Point(0, 0);
            box2NumberPanel.Name = "box2NumberPanel";
            box2NumberPanel.Size = new Size(25, 34);
            box2NumberPanel.TabIndex = 3;
            // box2Label
            box2Label.Font = new Font("Segoe UI", 11.25f, FontStyle.Bold, GraphicsUnit.Point, 0);
            box2Label.ForeColor = Color.White;
            box2Label.Location = new Point(4, 4);
            box2Label.Name = "box2Label";
            box2Label.Size = new Size(15, 26);
            box2Label.TabIndex = 2;
            box2Label.Text = "2";
            box2Label.TextAlign = ContentAlignment.MiddleLeft;
            // box2DescriptionLabel
            box2DescriptionLabel.Font = new Font("Segoe UI", 8.5f);
            box2DescriptionLabel.Location = new Point(3, 1);
            box2DescriptionLabel.Name = "box2DescriptionLabel";
            box2DescriptionLabel.Size = new Size(275, 32);
            box2DescriptionLabel.TabIndex = 3;
            box2DescriptionLabel.Text = "VAT due in this period on acquisitions from other EC Member States";
            box2DescriptionLabel.TextAlign = ContentAlignment.MiddleLeft;
            // companyNamePanel
            companyNamePanel.BorderColor = Color.Green;
            companyNamePanel.BorderStyle = BorderStyle.FixedSingle;
            companyNamePanel.Controls.Add(companyNameTextBox);
            companyNamePanel.Location = new Point(131, 19);
            companyNamePanel.Name = "companyNamePanel";
            companyNamePanel.Size = new Size(340, 34);
            companyNamePanel.TabIndex = 0;
            // companyNameTextBox
            companyNameTextBox.BorderStyle = BorderStyle.None;
            companyNameTextBox.Font = new Font("Segoe UI", 9f);
            companyNameTextBox.Location = new Point(8, 9);
            companyNameTextBox.Name = "companyNameTextBox";
            companyNameTextBox.Size = new Size(324, 16);
            companyNameTextBox.TabIndex = 5;
            companyNameTextBox.Visible = false;
            // endDatePanel
            endDatePanel.BorderColor = Color.Green;
            endDatePanel.BorderStyle = BorderStyle.FixedSingle;
            endDatePanel.Controls.Add(endDateBorderlessPanel);
            endDatePanel.Location = new Point(365, 85);
            endDatePanel.Name = "endDatePanel";
            endDatePanel.Size = new Size(103, 34);
            endDatePanel.TabIndex = 10;
            // endDateBorderlessPanel
            endDateBorderlessPanel.Controls.Add(endDateDateTimePicker);
            endDateBorderlessPanel.Location = new Point(7, 5);
            endDateBorderlessPanel.Margin = new Padding(0);
            endDateBorderlessPanel.Name = "endDateBorderlessPanel";
            endDateBorderlessPanel.Padding = new Padding(7, 6, 6, 6);
            endDateBorderlessPanel.Size = new Size(92, 21);
            endDateBorderlessPanel.TabIndex = 28;
            // endDateDateTimePicker
            endDateDateTimePicker.CalendarFont = new Font("Segoe UI", 9f);
            endDateDateTimePicker.Font = new Font("Segoe UI", 9f);
            endDateDateTimePicker.Format = DateTimePickerFormat.Short;
            endDateDateTimePicker.Location = new Point(-1, -1);
            endDateDateTimePicker.Margin = new Padding(0);
            endDateDateTimePicker.Name = "endDateDateTimePicker";
            endDateDateTimePicker.Size = new Size(95, 23);
            endDateDateTimePicker.TabIndex = 8;
            endDateDateTimePicker.Visible = false;
            // taxRegistrationNumberPanel
            taxRegistrationNumberPanel.BorderColor = Color.Green;
            taxRegistrationNumberPanel.BorderStyle = BorderStyle.FixedSingle;
            taxRegistrationNumberPanel.Controls.Add(taxRegistrationNumberTextBox);
            taxRegistrationNumberPanel.Location = new Point(128, 45);
            taxRegistrationNumberPanel.Name = "taxRegistrationNumberPanel";
            taxRegistrationNumberPanel.Size = new Size(340, 34);
            taxRegistrationNumberPanel.TabIndex = 3;
            // taxRegistrationNumberTextBox
            taxRegistrationNumberTextBox.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
            taxRegistrationNumberTextBox.BorderStyle = BorderStyle.None;
            taxRegistrationNumberTextBox.Font = new Font("Segoe UI", 9f);
            taxRegistrationNumberTextBox.Location = new Point(8, 9);
            taxRegistrationNumberTextBox.MaxLength = 12;
            taxRegistrationNumberTextBox.Name = "taxRegistrationNumberTextBox";
            taxRegistrationNumberTextBox.Size = new Size(324, 16);
            taxRegistrationNumberTextBox.TabIndex = 6;
            taxRegistrationNumberTextBox.Visible = false;
            // startDatePanel
            startDatePanel.BorderColor = Color.Green;
            startDatePanel.BorderStyle = BorderStyle.FixedSingle;
            startDatePanel.Controls.Add(startDateBorderlessPanel);
            startDatePanel.Location = new Point(128, 85);
            startDatePanel.Name = "startDatePanel";
            startDatePanel.Size = new Size(103, 34);
            startDatePanel.TabIndex = 4;
            // startDateBorderlessPanel
            startDateBorderlessPanel.Controls.Add(startDateDateTimePicker);
            startDateBorderlessPanel.Location = new Point(7, 5);
            startDateBorderlessPanel.Margin = new Padding(0);
            startDateBorderlessPanel.Name = "startDateBorderlessPanel";
            startDateBorderlessPanel.Padding = new Padding(7, 6, 6, 6);
            startDateBorderlessPanel.Size = new Size(92, 21);
            startDateBorderlessPanel.TabIndex = 29;
            // startDateDateTimePicker
            startDateDateTimePicker.CalendarFont = new Font("Segoe UI", 9f);
            startDateDateTimePicker.Font = new Font("Segoe UI", 9f);
            startDateDateTimePicker.Format = DateTimePickerFormat.Short;
            startDateDateTimePicker.Location = new Point(-1, -1);
            startDateDateTimePicker.Margin = new Padding(0);
            startDateDateTimePicker.Name = "startDateDateTimePicker";
            startDateDateTimePicker.Size = new Size(95, 23);
            startDateDateTimePicker.TabIndex = 7;
            startDateDateTimePicker.Visible = false;
            // MainForm
            AcceptButton = submitVATReturnButton;
            AutoScaleDimensions = new SizeF(6f, 13f);
            AutoScaleMode = AutoScaleMode.Font;
            BackColor = Color.White;
            ClientSize = new Size(994, 670);
            Controls.Add(mtdFormPanel);
            Controls.Add(mainBannerPanel);
            Controls.Add(mainMenuStrip);
            Font = new Font("Segoe UI", 8.25f, FontStyle.Regular, GraphicsUnit.Point, 0);
            Icon = (Icon)resources.GetObject("$this.Icon");
            MaximizeBox = false;
            MaximumSize = new Size(1010, 708);
            MinimumSize = new Size(1010, 708);
            Name = "MainForm";
            StartPosition = FormStartPosition.CenterScreen;
            Text = APPLICATION_NAME;
            FormClosing += MainForm_FormClosing;
            chooseAdapterGroupBox.ResumeLayout(false);
            topLeftCompanyPanel.ResumeLayout(false);
            selectCompanyPanel.ResumeLayout(false);
            ((ISupportInitialize)chooseCompaniesDataGridView).EndInit();
            addButtonPanel.ResumeLayout(false);
            selectAdapterPanel.ResumeLayout(false);
            mtdFormPanel.ResumeLayout(false);
            submitVATReturnPanel.ResumeLayout(false);
            mainPanel.ResumeLayout(false);
            rightPanel.ResumeLayout(false);
            showVATValuesPanel.ResumeLayout(false);
            showVATValuesGroupBox.ResumeLayout(false);
            vatReturnPanel.ResumeLayout(false);
            topRightPanel.ResumeLayout(false);
            detailsGroupBox.ResumeLayout(false);
            detailsPanel.ResumeLayout(false);
            selectAvailableCompaniesPanel.ResumeLayout(false);
            selectCompaniesGroupBox.ResumeLayout(false);
            chooseCompaniesMainPanel.ResumeLayout(false);
            chooseCompaniesPanel.ResumeLayout(false);
            chooseCompaniesListAndButtonPanel.ResumeLayout(false);
            leftPanel.ResumeLayout(false);
            selectedCompaniesPanel.ResumeLayout(false);
            selectedCompaniesGroupBox.ResumeLayout(false);
            selectedCompaniesListPanel.ResumeLayout(false);
            ((ISupportInitialize)selectedCompaniesDataGridView).EndInit();
            selectedCompaniesButtonPanel.ResumeLayout(false);
            topLeftPanel.ResumeLayout(false);
            buttonPanel.ResumeLayout(false);
            mainBannerPanel.ResumeLayout(false);
            ((ISupportInitialize)logoPictureBox).EndInit();
            mainMenuStrip.ResumeLayout(false);
            mainMenuStrip.PerformLayout();
            box9DescriptionPanel.ResumeLayout(false);
            box9RHSPanel.ResumeLayout(false);
            box9NumberPanel.ResumeLayout(false);
            box3DescriptionPanel.ResumeLayout(false);
            box3RHSPanel.ResumeLayout(false);
            box3NumberPanel.ResumeLayout(false);
            box4DescriptionPanel.ResumeLayout(false);
            box4RHSPanel.ResumeLayout(false);
            box4NumberPanel.ResumeLayout(false);
            box5DescriptionPanel.ResumeLayout(false);
            box5RHSPanel.ResumeLayout(false);
            box5NumberPanel.ResumeLayout(false);
            box6DescriptionPanel.ResumeLayout(false);
            box6RHSPanel.ResumeLayout(false);
            box6NumberPanel.ResumeLayout(false);
            box7DescriptionPanel.ResumeLayout(false);
            box7RHSPanel.ResumeLayout(false);
            box7NumberPanel.ResumeLayout(false);
            box8DescriptionPanel.ResumeLayout(false);
            box8RHSPanel.ResumeLayout(false);
            box8NumberPanel.ResumeLayout(false);
            box1DescriptionPanel.ResumeLayout(false);
            box1RHSPanel.ResumeLayout(false);
            box1NumberPanel.ResumeLayout(false);
            box2DescriptionPanel.ResumeLayout(false);
            box2RHSPanel.ResumeLayout(false);
            box2NumberPanel.ResumeLayout(false);
            companyNamePanel.ResumeLayout(false);
            companyNamePanel.PerformLayout();
            endDatePanel.ResumeLayout(false);
            endDateBorderlessPanel.ResumeLayout(false);
            taxRegistrationNumberPanel.ResumeLayout(false);
            taxRegistrationNumberPanel.PerformLayout();
            startDatePanel.ResumeLayout(false);
            startDateBorderlessPanel.ResumeLayout(false);
            ResumeLayout(false);
            PerformLayout();
        }

        private IContainer components;
        /// <summary>
        /// Holds IAdapter objects; a change of selection runs the licence check and the adapter
        /// switch.
        /// </summary>
        private ComboBox comboBoxAdapters;
        private GroupBox chooseAdapterGroupBox;
        private Panel mtdFormPanel;
        private Panel selectedCompaniesPanel;
        private Panel topLeftPanel;
        private Panel mainPanel;
        private Panel leftPanel;
        private Panel selectAvailableCompaniesPanel;
        private GroupBox selectCompaniesGroupBox;
        private Label selectAdapterLabel;
        private GroupBox selectedCompaniesGroupBox;
        private GroupBox showVATValuesGroupBox;
        private Panel vatReturnPanel;
        private Panel chooseCompaniesPanel;
        private Panel chooseCompaniesInfoPanel;
        private Panel selectCompaniesListPanel;
        private OpenFileDialog excelOpenFileDialog;
        private Panel chooseCompaniesMainPanel;
        private Panel selectedCompaniesListPanel;
        private Panel chooseCompaniesListAndButtonPanel;
        private VATBoxPanel box2DescriptionPanel;
        private VATBoxPanel box3DescriptionPanel;
        private VATBoxPanel box4DescriptionPanel;
        private VATBoxPanel box5DescriptionPanel;
        private VATBoxPanel box6DescriptionPanel;
        private VATBoxPanel box7DescriptionPanel;
        private VATBoxPanel box8DescriptionPanel;
        private VATBoxPanel box1DescriptionPanel;
        private Label box3DescriptionLabel;
        private Label box4DescriptionLabel;
        private Label box5DescriptionLabel;
        private Label box6DescriptionLabel;
        private Label box7DescriptionLabel;
        private Label box8DescriptionLabel;
        private Label box1DescriptionLabel;
        private Label box2DescriptionLabel;
        private Panel selectedCompaniesButtonPanel;
        private Button removeCompanyButton;
        private Label box1Label;
        private VATBoxPanel box9DescriptionPanel;
        private Label box9DescriptionLabel;
        private Panel mainBannerPanel;
        private Panel submitVATReturnPanel;
        /// <summary>
        /// Bound to CombinedVATReturn.CompanyVATReturns, so each row's DataBoundItem is a
        /// CompanyVATReturn; its cell styles carry the clash warnings that ValidateWarnings reads.
        /// </summary>
        private DataGridView selectedCompaniesDataGridView;
        private Panel topRightPanel;
        private GroupBox detailsGroupBox;
        private Panel detailsPanel;
        private Panel showVATValuesPanel;
        private VATBoxPanel taxRegistrationNumberPanel;
        /// <summary>
        /// MaxLength is 12, so typing or pasting stops at twelve characters.
        /// </summary>
        private TextBox taxRegistrationNumberTextBox;
        private Label taxRegistrationNumberLabel;
        private VATBoxPanel box1RHSPanel;
        private Label box1ValueLabel;
        private VATBoxPanel box1NumberPanel;
        private VATBoxPanel box2RHSPanel;
        private Label box2ValueLabel;
        private VATBoxPanel box2NumberPanel;
        private Label box2Label;
        private VATBoxPanel box5RHSPanel;
        private Label box5ValueLabel;
        private VATBoxPanel box5NumberPanel;
        private Label box5Label;
        private VATBoxPanel box3RHSPanel;
        private Label box3ValueLabel;
        private VATBoxPanel box3NumberPanel;
        private Label box3Label;
        private Panel buttonPanel;
        private Button closeButton;
        private Button submitVATReturnButton;
        private VATBoxPanel box9RHSPanel;
        private Label box9ValueLabel;
        private VATBoxPanel box9NumberPanel;
        private Label box9Label;
        private VATBoxPanel box4RHSPanel;
        private Label box4ValueLabel;
        private VATBoxPanel box4NumberPanel;
        private Label box4Label;
        private VATBoxPanel box6RHSPanel;
        private Label box6ValueLabel;
        private VATBoxPanel box6NumberPanel;
        private Label box6Label;
        private VATBoxPanel box7RHSPanel;
        private Label box7ValueLabel;
        private VATBoxPanel box7NumberPanel;
        private Label box7Label;
        private VATBoxPanel box8RHSPanel;
        private Label box8ValueLabel;
        private VATBoxPanel box8NumberPanel;
        private Label box8Label;
        private VATBoxPanel companyNamePanel;
        private TextBox companyNameTextBox;
        private Label companyNameLabel;
        private PictureBox logoPictureBox;
        private VATBoxPanel startDatePanel;
        private Panel endDateBorderlessPanel;
        private VATBoxPanel endDatePanel;
        private DateTimePicker endDateDateTimePicker;
        private Label endDateLabel;
        private Panel startDateBorderlessPanel;
        private DateTimePicker startDateDateTimePicker;
        private Label startDateLabel;
        private MenuStrip mainMenuStrip;
        private ToolStripMenuItem fileToolStripMenuItem;
        private ToolStripMenuItem newToolStripMenuItem;
        private ToolStripMenuItem viewHistoricalToolStripMenuItem;
        private ToolStripSeparator toolStripSeparator1;
        private ToolStripMenuItem closeToolStripMenuItem;
        private ToolStripMenuItem helpToolStripMenuItem;
        private ToolStripMenuItem aboutToolStripMenuItem;
        private Panel rightPanel;
        private Panel topLeftCompanyPanel;
        private Panel selectCompanyPanel;
        /// <summary>
        /// Each row's DataBoundItem is an AvailableCompany from the current adapter; MultiSelect is
        /// off, so at most one row is selected.
        /// </summary>
        private DataGridView chooseCompaniesDataGridView;
        private DataGridViewTextBoxColumn companyNameColumn;
        private Panel addButtonPanel;
        private Button addCompanyButton;
        private Panel selectAdapterPanel;
        private DataGridViewTextBoxColumn companyColumn;
        private DataGridViewTextBoxColumn sourceColumn;
        /// <summary>
        /// One of the three columns coloured by AddRemoveWarningIndicatorsForSelectedCompanies and
        /// read back by ValidateWarnings through its Index.
        /// </summary>
        private DataGridViewTextBoxColumn taxRegistrationNumberColumn;
        private DataGridViewTextBoxColumn startDateColumn;
        private DataGridViewTextBoxColumn endDateColumn;
    }
}
