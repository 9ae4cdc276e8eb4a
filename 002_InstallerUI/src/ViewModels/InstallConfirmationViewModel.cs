/*
 * Backs the last page before an install. OnLoad shows the model's folder and, when the model's
 * upgrade flag is set, an upgrade line built from its upgrade version. Install sets the mode and
 * hands over to the progress page.
 */
using InstallerUI.Model;
using Microsoft.Practices.Prism.Commands;
using System.ComponentModel.Composition;
using System.ComponentModel.Composition.Hosting;

namespace InstallerUI.ViewModels
{
    /// <summary>
    /// Last page before a new install or an upgrade: shows the folder and whether an earlier
    /// version there is upgraded. Install moves to the progress page, which starts the install.
    /// </summary>
    [Export]
    [PartCreationPolicy(CreationPolicy.Shared)]
    public class InstallConfirmationViewModel : ViewModelBase
    {
        public InstallConfirmationViewModel(CompositionContainer container) :
            base(container)
        {
            SetControlStates();
        }

        public InstallConfirmationViewModel()
        {
            SetControlStates();
        }

        public override void OnLoad(Model.Model model)
        {
            base.OnLoad(model);

            InstallFolder = model.InstallFolder;
            // The upgrade version fills the confirm_upgrade format. With the flag off, the line is
            // set to empty, so the shared page keeps no text from an earlier visit.
            UpgradeText = model.EnableUpgrade ? string.Format(Resources.Resource1.confirm_upgrade, model.UpgradeVersion) : string.Empty;
        }

        private void SetControlStates()
        {
            NextText = Resources.Resource1.btn_install;
            _backCommand = new DelegateCommand(() =>
            {
                // Like the folder page's Back, this returns to the upgrade or install-type page
                // rather than to the folder page.
                _parent.ViewModel = _model.IsUpgrade() ?
                    (ViewModelBase)_container.GetExport<InstallUpgradeViewModel>().Value :
                    _container.GetExport<InstallTypeViewModel>().Value;
            });
            _nextCommand = new DelegateCommand(() =>
            {
                // The mode is set before the switch, as the progress page starts the install once
                // it is shown.
                _model.Mode = InstallMode.INSTALL;
                _parent.ViewModel = _container.GetExport<InstallProgressViewModel>().Value;
            });
        }

        private string _installFolder;
        public string InstallFolder
        {
            get { return _installFolder; }
            set { SetProperty(ref _installFolder, value, "InstallFolder"); }
        }

        private string _upgradeText;
        public string UpgradeText
        {
            get { return _upgradeText; }
            set { SetProperty(ref _upgradeText, value, "UpgradeText"); }
        }
    }
}
