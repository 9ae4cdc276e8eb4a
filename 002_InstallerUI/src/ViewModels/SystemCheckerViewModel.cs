using InstallerUI.SystemCheckerHarness;
using Microsoft.Practices.Prism.Commands;
using System.Collections.Generic;
using System.ComponentModel.Composition;
using System.ComponentModel.Composition.Hosting;

namespace InstallerUI.ViewModels
{
    /// <summary>
    /// Shown while detection runs. When the system check fails, or cannot be made, its messages
    /// land here and the only way on is Close: no install starts.
    /// </summary>
    [Export]
    [PartCreationPolicy(CreationPolicy.Shared)]
    public class SystemCheckerViewModel : ViewModelBase
    {
        public SystemCheckerViewModel(CompositionContainer container) :
            base(container)
        {
            SetControlStates();
        }

        public SystemCheckerViewModel()
        {
            SetControlStates();
        }

        private void SetControlStates()
        {
            BackVisible = false;
            NextVisible = false;
            NextText = Resources.Resource1.btn_close;
            _nextCommand = new DelegateCommand(() => { _parent.CloseUIAndExit(); });
        }

        private List<SystemCheckMessage> _messages = new List<SystemCheckMessage>();
        public List<SystemCheckMessage> Messages
        {
            get
            {
                return _messages;
            }
            set
            {
                SetProperty(ref _messages, value, "Messages");
                NextVisible = _messages.Count > 0;
                CancelVisible = !NextVisible;
            }
        }
    }
}
