using Microsoft.Practices.Prism.Commands;
using System.ComponentModel.Composition;
using System.ComponentModel.Composition.Hosting;

namespace InstallerUI.ViewModels
{
    /// <summary>
    /// Licence page, the first page of a new install. Next is enabled once the licence is accepted
    /// and leads to the upgrade page when an earlier version was found, else to the install type.
    /// </summary>
    [Export]
    [PartCreationPolicy(CreationPolicy.Shared)]
    public class LicenceViewModel : ViewModelBase
    {
        public LicenceViewModel(CompositionContainer container) :
            base(container)
        {
            SetControlStates();
        }

        public LicenceViewModel()
        {
            SetControlStates();
        }

        private void SetControlStates()
        {
            BackVisible = false;
            _nextCommand = new DelegateCommand(() =>
            {
                _parent.ViewModel = _model.IsUpgrade() ?
                    (ViewModelBase)_container.GetExport<InstallUpgradeViewModel>().Value :
                    _container.GetExport<InstallTypeViewModel>().Value;
            }, () => LicenceAccepted);
        }

        private bool _licenceAccepted;
        public bool LicenceAccepted
        {
            get
            {
                return _licenceAccepted;
            }
            set
            {
                SetProperty(ref _licenceAccepted, value, "LicenceAccepted");
                _nextCommand.RaiseCanExecuteChanged();
            }
        }
    }
}
