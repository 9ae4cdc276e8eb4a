/*
 * Maintenance page for an existing installation, offering remove, repair or, when only the data
 * service is installed, a move to the full product. Each command sets the model's Mode and then
 * navigates. Remove and repair go to the progress page, whose OnLoad uses Mode to start the
 * operation. The data-service-to-full command goes to the upgrade or install-type page. The Back
 * and Next buttons are hidden, and each action button carries a UAC icon where one is needed.
 */
using InstallerUI.Model;
using InstallerUI.Resources;
using Microsoft.Practices.Prism.Commands;
using System.ComponentModel.Composition;
using System.ComponentModel.Composition.Hosting;
using System.Windows.Input;


namespace InstallerUI.ViewModels
{
    [Export]
    [PartCreationPolicy(CreationPolicy.Shared)]
    public class UninstallViewModel : ViewModelBase
    {


            public UninstallViewModel(CompositionContainer container) :
                base(container) { SetControlStates(); }

            public UninstallViewModel()
            {
                SetControlStates();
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
                // When only the data service is installed, " Data Service" is inserted into the
                // repair and uninstall texts; otherwise an empty string is inserted. The leading
                // space keeps the wording separated.
                RepairText = string.Format(InstallerUI.Resources.Resource1.uninstall_repair,_model.CurrentBuildInstalledDSOnly ? " Data Service" :"");
                UninstallText = string.Format(InstallerUI.Resources.Resource1.uninstall_uninstall, _model.CurrentBuildInstalledDSOnly ? " Data Service" : "");
            }
        }

        private void SetControlStates()
        {
            BackVisible = false;
            NextVisible = false;
            // GetUACIconIfNeeded is called once for each button, so each property gets its own
            // result.
            RemoveIcon = GetUACIconIfNeeded();
            RepairIcon = GetUACIconIfNeeded();
            ServiceIcon = GetUACIconIfNeeded();

            _removeCommand = new DelegateCommand(() =>
            {
                // Mode must be set before navigating, because InstallProgressViewModel.OnLoad
                // reads it to choose between uninstall, repair and install.
                _model.Mode = InstallMode.UNINSTALL;
                _parent.ViewModel = _container.GetExport<InstallProgressViewModel>().Value;
            });

            _repairCommand = new DelegateCommand(() =>
            {
                // For a data-service-only install, Application is switched to DATASERVICE before
                // repair so that the repair targets that component.
                if (_model.CurrentBuildInstalledDSOnly)
                {
                    _model.Application = InstallApplication.DATASERVICE;
                }
                _model.Mode = InstallMode.REPAIR;
                _parent.ViewModel = _container.GetExport<InstallProgressViewModel>().Value;
            });

            _dataServiceToFull = new DelegateCommand(() =>
            {
                // Switching to INSTALL before navigating means a later progress page runs a normal
                // install.
                _model.Mode = InstallMode.INSTALL;
                // The cast to ViewModelBase gives both branches of the conditional a common type;
                // IsUpgrade decides between the upgrade page and the install-type page.
                _parent.ViewModel = _model.IsUpgrade() ?
                    (ViewModelBase)_container.GetExport<InstallUpgradeViewModel>().Value :
                    _container.GetExport<InstallTypeViewModel>().Value;
            });


        }

        private string _repairText = string.Empty;
        public string RepairText
        {
            get
            {
                return _repairText;
            }
            set
            {
                SetProperty(ref _repairText, value, "RepairText");
            }
        }

        private string _uninstallText = string.Empty;
        public string UninstallText
        {
            get
            {
                return _uninstallText;
            }
            set
            {
                SetProperty(ref _uninstallText, value, "UninstallText");
            }
        }

        private System.Windows.Media.Imaging.BitmapSource _removeIcon;
        public System.Windows.Media.Imaging.BitmapSource RemoveIcon
        {
            get
            {
                return _removeIcon;
            }
            set
            {
                SetProperty(ref _removeIcon, value, "RemoveIcon");
            }
        }

        private System.Windows.Media.Imaging.BitmapSource _repairIcon;
        public System.Windows.Media.Imaging.BitmapSource RepairIcon
        {
            get
            {
                return _repairIcon;
            }
            set
            {
                SetProperty(ref _repairIcon, value, "RepairIcon");
            }
        }

        private System.Windows.Media.Imaging.BitmapSource _serviceIcon;
        public System.Windows.Media.Imaging.BitmapSource ServiceIcon
        {
            get
            {
                return _serviceIcon;
            }
            set
            {
                SetProperty(ref _serviceIcon, value, "ServiceIcon");
            }
        }

        private DelegateCommand _removeCommand;
        public ICommand RemoveCommand { get { return _removeCommand; } }

        private DelegateCommand _repairCommand;
        public ICommand RepairCommand { get { return _repairCommand; } }

        private DelegateCommand _dataServiceToFull;
        public ICommand DataServiceToFullCommand { get { return _dataServiceToFull; } }
    }
}
