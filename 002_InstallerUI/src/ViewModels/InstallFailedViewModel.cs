/*
 * Shown after a failed run, this model builds a readable error report from the model's package
 * results and error events and picks a help link. On load, each package with a non-zero status
 * adds a line, and each recorded error adds a line below. The help link starts as a default
 * resource and is replaced only when there is exactly one error whose code has an entry in
 * ErrorHyperlinks. Next closes the UI, and the click-here command opens the chosen link with
 * Process.Start.
 */
using System;
using Microsoft.Practices.Prism.Commands;
using System.Text;
using System.Windows.Input;
using Resource1 = InstallerUI.Resources.Resource1;
using InstallerUI.Model;
using System.ComponentModel.Composition;
using Microsoft.Tools.WindowsInstallerXml.Bootstrapper;
using System.Diagnostics;
using InstallerUI.Model.ErrorCodes;

namespace InstallerUI.ViewModels
{
    /// <summary>
    /// With the Shared policy the container gives out a single instance, and OnLoad appends to
    /// ErrorMessageString, so each further OnLoad call adds to the text already there.
    /// </summary>
    [Export]
    [PartCreationPolicy(CreationPolicy.Shared)]
    public class InstallFailedViewModel : ViewModelBase
    {
        public InstallFailedViewModel(System.ComponentModel.Composition.Hosting.CompositionContainer container) 
            : base(container)
        {
            SetControlStates();
            errorHyperlink = Resource1.default_failed_link;
        }


        public InstallFailedViewModel()
        {
            SetControlStates();
            errorHyperlink = Resource1.default_failed_link;
        }

        private void SetControlStates()
        {
            CancelVisible = false;
            BackVisible = false;
            NextText = Resources.Resource1.btn_close;
            // The can-execute delegate always returns true, so Close stays enabled.
            _nextCommand = new DelegateCommand(() => { _parent.CloseUIAndExit(); }, () => { return true; });
            _clickHereCommand = new DelegateCommand(() => Process.Start(errorHyperlink));
        }

        /// <summary>
        /// ViewModel gets restored model passed into it
        /// All changes  need to be reflected in model here
        /// Any custom initialisation goes here.
        /// </summary>
        /// <param name="Model"></param>
        public override void OnLoad(Model.Model model)
        {
            base.OnLoad(model);
            if (model != null)
            {
                foreach (ExecutePackageCompleteEventArgs result in model.PackageResultCollection)
                {
                    // A status of zero counts as success and is skipped.
                    if (result.Status != 0)
                    {
                        // The cast keeps only the low 16 bits of the status; for example,
                        // 0x00010005 becomes 5.
                        ushort code = (ushort)result.Status;
                        // Enum.GetName returns null when no MSIExecErrorCodes member has this
                        // value, and then nothing is appended after the number.
                        string codeString = Enum.GetName(typeof(MSIExecErrorCodes), code);
                        if (String.IsNullOrEmpty(codeString))
                        {
                            codeString = "";
                        }
                        else
                        {
                            codeString = String.Format(" ({0})", codeString);
                        }
                        // This produces, for example, "Package X returned code 5 (NAME)", where
                        // the bracketed part appears only when a matching enum name exists.
                        ErrorMessageString += 
                            String.Format("Package {0} returned code {1}{2}\r\n",
                            model.GetDisplayNameFromPackageID(result.PackageId), code, codeString);
                    }
                }

                // The blank lines are added even when no package failed, so the error list always
                // starts below a gap.
                ErrorMessageString += "\r\n\r\n";
                // With zero or several errors the default link is kept; only a single error can
                // select a specific topic.
                bool singleError = model.ErrorCollection.Count == 1;
                foreach (ErrorEventArgs args in model.ErrorCollection)
                {
                    if (singleError)
                    {
                        // The resource key is "error" followed by the code, for example "error5";
                        // a missing key gives null and leaves the link unchanged.
                        String topic = Resources.ErrorHyperlinks.ResourceManager.GetString("error" + args.ErrorCode);
                        if (!String.IsNullOrEmpty(topic))
                        {
                            errorHyperlink = topic;
                        }
                    }
                    ErrorMessageString += String.Format("Error {0}: {1}\r\n\n", args.ErrorCode, args.ErrorMessage);
                }
            }
        }

        private string _errorMessageString;
        public string ErrorMessageString
        {
            get
            {
                return _errorMessageString;
            }
            set
            {
                SetProperty(ref _errorMessageString, value, "ErrorMessageString");
            }
        }

        string errorHyperlink;

        private DelegateCommand _clickHereCommand;
        public ICommand ClickHereCommand
        {
            get
            {
                return _clickHereCommand;
            }
            set
            {
                SetProperty(ref _clickHereCommand, (DelegateCommand)value, "ClickHereCommand");
            }
        }
    }
}
