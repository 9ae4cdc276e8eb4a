/*
 * Drives the progress page. It hides Back, Next and Cancel, and on load it chooses a header by the
 * model's Mode and starts the matching operation on the parent. UNINSTALL and REPAIR have their
 * own branches; every other mode, INSTALL included, runs Install. LocalProgress, GlobalProgress
 * and CurrentPackage raise change notifications through SetProperty so that bound progress bars
 * and labels update when other code sets them.
 */
using InstallerUI.Model;
using InstallerUI.Resources;
using Microsoft.Practices.Prism.Commands;
using System.ComponentModel.Composition;

namespace InstallerUI.ViewModels
{
    [Export]
    [PartCreationPolicy(CreationPolicy.Shared)]
    public class InstallProgressViewModel : ViewModelBase
    {

        public InstallProgressViewModel(System.ComponentModel.Composition.Hosting.CompositionContainer container) 
            : base(container)
        {
            SetControlStates();
        }

        public InstallProgressViewModel() 
        {
            SetControlStates();
        }

        private void SetControlStates()
        {
            CancelVisible = false;
            BackVisible = false;
            NextVisible = false;
        }

        /// <summary>
        /// ViewModel gets passed the inialised model
        /// All changes  need to be reflected in model here
        /// Any custom initialisation goes here.
        /// </summary>
        /// <param name="Model"></param>
        public override void OnLoad(Model.Model model)
        {
            // The switch reads the model parameter, but the parent calls pass the _model field, so
            // they depend on what base.OnLoad has left in that field.
            base.OnLoad(model);

            if (model != null)
            {
                switch (model.Mode)
                {
                    case InstallMode.UNINSTALL:
                        HeaderLabel = Resources.Resource1.progress_header_uninstall;
                        // In design mode only the header is set, so the designer never starts a
                        // real uninstall, repair or install.
                        if (!IsInDesignMode())
                        {
                            _parent.Uninstall(_model);
                        }
                        break;
                    case InstallMode.REPAIR:
                        HeaderLabel = Resources.Resource1.progress_header_repair;
                        if (!IsInDesignMode())
                        {
                            _parent.Repair(_model);
                        }
                        break;
                    // Any mode other than uninstall or repair falls through to a normal install.
                    default:
                        HeaderLabel = Resources.Resource1.progress_header_install;
                        if (!IsInDesignMode())
                        {
                            _parent.Install(_model);
                        }
                        break;

                }
            }
        }

        private int _localProgress;
        public int LocalProgress
        {
            get { return _localProgress; }
            set
            {
                SetProperty(ref  _localProgress, value, "LocalProgress");
            }
        }

        private int _globaProgres;
        public int GlobalProgress
        {
            get { return _globaProgres; }
            set
            {
                SetProperty(ref _globaProgres, value, "GlobalProgress");
            }
        }

        /// <summary>
        /// This text is shown until the first package reports in.
        /// </summary>
        private string _currentPackage = Resource1.progress_initialising;
        public string CurrentPackage
        {
            get
            {
                return _currentPackage;
            }
            set
            {
                SetProperty(ref _currentPackage, value, "CurrentPackage");
            }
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
    }
}
