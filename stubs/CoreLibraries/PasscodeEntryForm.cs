// Stand-in for the core passcode dialog (outside code that can't be had here): the user types the
// passcode from the portal, the dialog submits it through the data provider, shows the application
// asking for consent and, if that application is supported, lets the user approve it. An error from
// the data provider ends the dialog and is kept in CurrentException.
using System;
using System.Drawing;
using System.Windows.Forms;
using Sage.Core.Common.Security;

namespace Sage.Core.Desktop.UI.Sdi
{
    public class PasscodeEntryForm : Form
    {
        public enum State { BeforePasscode, AfterPasscodeSubmit, ConsentNotSupported, AfterPasscodeConsent }

        private readonly string _appAdapterId;
        private readonly string _connectivityAdapterId;
        private readonly string _datasetId;
        private readonly IDataProvider _dataProvider;
        private readonly TextBox _passcode = new TextBox { Name = "passcode", Location = new Point(12, 36), Width = 200 };
        private readonly Button _submit = new Button { Name = "submit", Text = "Submit", Location = new Point(220, 34) };
        private readonly Label _details = new Label { Name = "details", Location = new Point(12, 70), Size = new Size(290, 40) };
        private readonly Button _approve = new Button { Name = "approve", Text = "Approve", Location = new Point(220, 112), Visible = false };
        private readonly ProgressBar _progress = new ProgressBar { Name = "progress", Location = new Point(12, 146), Width = 290, Visible = false };

        public PasscodeEntryForm(string appAdapterId, string connectivityAdapterId, string datasetId, IDataProvider dataProvider)
        {
            _appAdapterId = appAdapterId;
            _connectivityAdapterId = connectivityAdapterId;
            _datasetId = datasetId;
            _dataProvider = dataProvider;
            Text = "Enter passcode";
            ClientSize = new Size(314, 180);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            StartPosition = FormStartPosition.CenterScreen;
            Controls.Add(new Label { Text = "Passcode from the portal:", Location = new Point(12, 12), AutoSize = true });
            Controls.AddRange(new Control[] { _passcode, _submit, _details, _approve, _progress });
            AcceptButton = _submit;
            _submit.Click += (s, e) => Run(Submit);
            _approve.Click += (s, e) => Run(Approve);
        }

        public bool IsMarqueeStyle { get; set; }

        /// <summary>Says whether a consent may be approved here; null allows every consent.</summary>
        public Func<IConsentDetails, bool> IsConsentSupported { get; set; }

        public Exception CurrentException { get; private set; }

        public State CurrentState { get; private set; }

        private void Run(Action step)
        {
            _progress.Style = IsMarqueeStyle ? ProgressBarStyle.Marquee : ProgressBarStyle.Blocks;
            _progress.Visible = true;
            try
            {
                step();
            }
            catch (Exception ex)
            {
                CurrentException = ex;
                Close();
            }
            finally
            {
                _progress.Visible = false;
            }
        }

        private void Submit()
        {
            var consent = _dataProvider.SubmitPasscode(_appAdapterId, _connectivityAdapterId, _datasetId, _passcode.Text.Trim());
            var app = consent.Application;
            if (IsConsentSupported != null && !IsConsentSupported(consent))
            {
                CurrentState = State.ConsentNotSupported;
                _details.Text = string.Format("{0} ({1}) cannot be connected here.", app?.Name, app?.Domain);
                _approve.Visible = false;
                return;
            }
            CurrentState = State.AfterPasscodeSubmit;
            _details.Text = string.Format("{0} ({1}) asks to connect to your data.", app?.Name, app?.Domain);
            _approve.Visible = true;
            AcceptButton = _approve;
        }

        private void Approve()
        {
            _dataProvider.ApproveConsent(_appAdapterId, _connectivityAdapterId, _datasetId, _passcode.Text.Trim());
            CurrentState = State.AfterPasscodeConsent;
            DialogResult = DialogResult.OK;
        }
    }
}
