/*
 * Lets the user choose between upgrading an existing installation in place and doing a full
 * install into a new folder. OnLoad copies the existing version and folder from the model. Back
 * (upgrade) sets EnableUpgrade, points InstallFolder at the upgrade folder and moves to the
 * confirmation page. Next (new folder) resets the model's folders to their defaults and moves to
 * the advanced page. The click-here command opens a fixed upgrade help link.
 */
using InstallerUI.Model;
using InstallerUI.Resources;
using Microsoft.Practices.Prism.Commands;
using System.ComponentModel.Composition;
using System.ComponentModel.Composition.Hosting;
using System.Diagnostics;
using System.Security.AccessControl;
using System.Security.Principal;
using System.Windows.Input;
using IO = System.IO;


namespace InstallerUI.ViewModels
{
    [Export]
    [PartCreationPolicy(CreationPolicy.Shared)]
    public class InstallUpgradeViewModel : ViewModelBase
    {
        public InstallUpgradeViewModel(CompositionContainer container) :
            base(container) 
        {
            SetControlStates(); 
        }

        public InstallUpgradeViewModel()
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

            // The upgrade_folder resource format receives the installed version found on the
            // machine.
            UpgradeVersionString = string.Format(InstallerUI.Resources.Resource1.upgrade_folder, model.UpgradeVersion);
            UpgradeFolder = model.UpgradeFolder;
        }


        private void SetControlStates()
        {
            BackText = Resource1.btn_upgrade;
            _backCommand = new DelegateCommand(() => { NextUpgrade(); });
            NextText = Resource1.btn_newfolder;
            _nextCommand = new DelegateCommand(() =>
            {
                // Reset install folder to defualt ready for the full install
                MainViewModel.GetDefaultFolders(ref _model, true);
                // Pages change by assigning the parent's ViewModel to a shared container export,
                // so the same instance is reused on every visit.
                _parent.ViewModel = _container.GetExport<InstallAdvancedViewModel>().Value;
            });
            _clickHereCommand = new DelegateCommand(() => Process.Start(Resource1.default_upgrade_link));
        }


        #region Data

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

        private string _upgradeVersionString;
        public string UpgradeVersionString 
        { 
            get
            {
                return _upgradeVersionString;
            }
            set
            {
                SetProperty(ref _upgradeVersionString, value, "UpgradeVersionString");
            }
        }

        private string _upgradeFolder;
        public string UpgradeFolder
        { 
            get
            {
                return _upgradeFolder;
            }
            set
            {
                SetProperty(ref _upgradeFolder, value, "UpgradeFolder");
            }
        }

        /// <summary>
        /// The install folder is taken from the UpgradeFolder property filled on load, and
        /// EnableUpgrade is set before moving to confirmation.
        /// </summary>
        private void NextUpgrade()
        {
            _model.EnableUpgrade = true;
            _model.InstallFolder = UpgradeFolder;
            _parent.ViewModel = _container.GetExport<InstallConfirmationViewModel>().Value;
        }

        #endregion
    }
}
