/*
 * Completion page shown after a successful run. On load it sets the header, completion and reboot
 * texts by Mode. After a fresh install, unless the application is the data service or the check is
 * suppressed, it starts an auto-updater from the install folder. It then rewires the buttons. When
 * a restart is needed, Next becomes "restart later" and Back becomes "restart now". Otherwise Back
 * launches the installed program where that applies, and Next closes. Launch, Restart and Close
 * all end in the parent's CloseUIAndExit.
 */
using InstallerUI.Model;
using System;
using Microsoft.Practices.Prism.Commands;
using System.ComponentModel.Composition;
using InstallerUI.Resources;
using System.ComponentModel.Composition.Hosting;
using System.Diagnostics;

namespace InstallerUI.ViewModels
{
    [Export]
    [PartCreationPolicy(CreationPolicy.Shared)]
    public class InstallSucceededViewModel : ViewModelBase
    {

        public InstallSucceededViewModel(CompositionContainer container) :
            base(container) 
        { 
            SetControlStates(); 
        }

        public InstallSucceededViewModel()
        {
            SetControlStates();
        }

        private void SetControlStates()
        {
            CancelVisible = false;
            BackText = Resources.Resource1.btn_launch;
            // Back starts out as Launch; OnLoad may replace it through the BackCommand property or
            // hide it.
            _backCommand = new DelegateCommand(() => { Launch(); });

            NextVisible = true;
            NextText = Resources.Resource1.btn_close;
            NextCommand = new DelegateCommand(() => { Close(); });

           
        }

        public override void OnLoad(Model.Model model)
        {
            base.OnLoad(model);

            if (_model != null)
            {
                switch (_model.Mode)
                {
                    case InstallMode.UNINSTALL:
                        HeaderLabel = Resource1.succeeded_header_uninstall;
                        CompletionText = Resource1.succeeded_message_uninstall;
                        // The restart message format gets "un" for uninstall and an empty string
                        // otherwise, and only install and repair append the second restart
                        // message.
                        RebootText = string.Format(Resource1.succeeded_message_restart, "un") ;
                        break;
                    case InstallMode.REPAIR:
                        HeaderLabel = Resource1.succeeded_header_repair;
                        CompletionText = Resource1.succeeded_message_repair;
                        RebootText = string.Format(Resource1.succeeded_message_restart, "") + "\n\n" + Resource1.succeeded_message_restart2;
                        break;
                    default:
                        HeaderLabel = Resource1.succeeded_header_install;
                        CompletionText = Resource1.succeeded_message_install;
                        RebootText = string.Format(Resource1.succeeded_message_restart, "") + "\n\n" + Resource1.succeeded_message_restart2;
                        break;
                }

                // The auto-updater runs only for a first-time install of a non-data-service
                // application when SuppressAUCheck is false.
                if (_model.Application != InstallApplication.DATASERVICE && _model.Mode == InstallMode.INSTALL && !_model.SuppressAUCheck)
                {
                    try
                    {
                        string fileName = System.IO.Path.Combine(_model.InstallFolder, "Contoso50AutoUpdater.exe");
                        string workingDirectory = _model.InstallFolder;
                        // The arguments are a fixed product identifier followed by the installed
                        // version string.
                        String arguments = "Contoso.UK.SBD.Accounts.Line50 " + _model.Version.ToString();

                        ProcessStartInfo startinfo = new ProcessStartInfo
                        {
                            FileName = fileName,
                            Arguments = arguments,
                            WorkingDirectory = workingDirectory
                        };

                        Process.Start(startinfo);
                    }
                    catch (Exception) { }
                }

                // When a restart is required, "restart later" only closes, and "restart now" asks
                // the parent to restart before closing.
                if (_model.RestartRequired)
                {
                    NextVisible = true;
                    NextText = Resources.Resource1.btn_restartlater;
                    NextCommand = new DelegateCommand(() => { Close(); });
                    BackVisible = true;
                    BackText = Resources.Resource1.btn_restartnow;
                    BackCommand = new DelegateCommand(() => { Restart(); });
                }
                else
                {
                    // For repair, Back (launch) stays visible unless the application is the data
                    // service; for uninstall it is always hidden, since there is nothing left to
                    // launch.
                    if (_model.Mode != InstallMode.INSTALL)
                    {
                        NextText = Resources.Resource1.btn_close;
                        NextCommand = new DelegateCommand(() => { Close(); });
                        BackVisible = _model.Mode != InstallMode.UNINSTALL && _model.Application != InstallApplication.DATASERVICE; 
                    }
                    else
                    {
                        // For install, Next keeps the Close command set in SetControlStates, and
                        // Back (launch) is hidden only for the data service.
                        BackVisible = !(_model.Application == InstallApplication.DATASERVICE);
                    }
                }
            }
        }


        private void Launch()
        {
            // The "[GUID]" placeholder in the launch arguments is replaced with the resource GUID
            // before the process starts.
            try
            {
                string workingDirectory = _model.InstallFolder;
                string fileName = System.IO.Path.Combine(workingDirectory, Resource1.launch_path);
                string arguments = Resource1.launch_arguments.Replace("[GUID]", Resource1.launch_guid);

                ProcessStartInfo startinfo = new ProcessStartInfo
                {
                    FileName = fileName,
                    Arguments = arguments,
                    WorkingDirectory = workingDirectory
                };

                Process.Start(startinfo);
            }
            finally
            {
                Close();
            }
        }

        private void Restart()
        {
            // The restart is requested before the UI closes, so the request is recorded before
            // CloseUIAndExit runs.
            _parent.RequestRestart();
            Close();
        }

        private void Close()
        {
            _parent.CloseUIAndExit();
        }


        private string _headerLabel = string.Empty;
        public string HeaderLabel
        {
            get
            {
                return _headerLabel;
            }
            set
            {
                SetProperty(ref _headerLabel, value, "HeaderLabel");
            }
        }

        private string _completionText = string.Empty;
        public string CompletionText
        {
            get
            {
                return _completionText;
            }
            set
            {
                SetProperty(ref _completionText, value, "CompletionText");
            }
        }

        private string _rebootText = string.Empty;
        public string RebootText
        {
            get
            {
                return _rebootText;
            }
            set
            {
                SetProperty(ref _rebootText, value, "RebootText");
            }
        }
    }
}
