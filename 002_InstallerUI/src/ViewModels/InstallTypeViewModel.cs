using Microsoft.Practices.Prism.Commands;
using System.ComponentModel.Composition;
using System.ComponentModel.Composition.Hosting;
using System.Windows.Input;

namespace InstallerUI.ViewModels
{
    /// <summary>
    /// Install type page: a standard install into the default folder goes straight to the
    /// confirmation page, a custom one first to the folder page. Next is hidden; each choice has
    /// its own command.
    /// </summary>
    [Export]
    [PartCreationPolicy(CreationPolicy.Shared)]
    public class InstallTypeViewModel : ViewModelBase
    {
        public InstallTypeViewModel(CompositionContainer container) :
            base(container)
        {
            SetControlStates();
        }

        public InstallTypeViewModel()
        {
            SetControlStates();
        }

        private void SetControlStates()
        {
            NextVisible = false;
            _backCommand = new DelegateCommand(() => { _parent.ViewModel = _container.GetExport<LicenceViewModel>().Value; });
            _standardCommand = new DelegateCommand(() => { _parent.ViewModel = _container.GetExport<InstallConfirmationViewModel>().Value; });
            _customCommand = new DelegateCommand(() => { _parent.ViewModel = _container.GetExport<InstallAdvancedViewModel>().Value; });
        }

        private DelegateCommand _standardCommand;
        public ICommand StandardCommand { get { return _standardCommand; } }

        private DelegateCommand _customCommand;
        public ICommand CustomCommand { get { return _customCommand; } }
    }
}
