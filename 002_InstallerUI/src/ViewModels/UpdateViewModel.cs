/*
 * Update page for an already installed product. It shows a message with the new version, and its
 * Next button carries a UAC icon. Pressing Next adds a note that the service will stop, asks the
 * parent to stop the data service, and moves to the progress page. The progress page then runs
 * whatever Mode the model already holds, because this page does not set it.
 */
using InstallerUI.Model;
using Microsoft.Practices.Prism.Commands;
using System;
using System.ComponentModel.Composition;
using System.ComponentModel.Composition.Hosting;

namespace InstallerUI.ViewModels
{
    [Export]
    [PartCreationPolicy(CreationPolicy.Shared)]
    public class UpdateViewModel : ViewModelBase
    {


        public UpdateViewModel(CompositionContainer container) :
                base(container) { SetControlStates(); }


        public UpdateViewModel()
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


            // The model is used without a null check, so OnLoad needs a non-null model carrying a
            // Version.
            UpdateVersionString = string.Format(InstallerUI.Resources.Resource1.update_message, model.Version.ToString());
        }

        private void SetControlStates()
        {
            BackVisible = false;
            NextText = Resources.Resource1.btn_install;
            NextIcon = GetUACIconIfNeeded();
            _nextCommand = new DelegateCommand(() => 
            {
                // The service-stop note is added to the message before StopDataService is called
                // and before the page switches.
                UpdateVersionString = string.Format(InstallerUI.Resources.Resource1.update_message, _model.Version.ToString()) + "\n\n" + Resources.Resource1.service_stop_message;
                _parent.StopDataService();
                _parent.ViewModel = _container.GetExport<InstallProgressViewModel>().Value;
            });
        }

        private string _updateVersionString;
        public string UpdateVersionString 
        { 
            get
            {
                return _updateVersionString;
            }
            set
            {
                SetProperty(ref _updateVersionString, value, "UpdateVersionString");
            }
        }

    }

}
