/*
 * Backs the folder page of a custom install. OnLoad fills the editable folder from the shared
 * model. Next validates it, writes it and the upgrade flag to the model, and switches the parent
 * to the confirmation page. Back returns to the upgrade or install-type page, depending on whether
 * the model records an earlier version. Browse shows a fresh folder picker as an in-page dialog,
 * and its Closing handler copies the choice in and hides it.
 */
using Microsoft.Practices.Prism.Commands;
using System;
using System.ComponentModel.Composition;
using System.ComponentModel.Composition.Hosting;
using System.IO;
using System.Windows.Input;

namespace InstallerUI.ViewModels
{
    /// <summary>
    /// Folder page of a custom install. Browse opens the folder picker over the page. Next takes a
    /// full folder path only; a folder holding an earlier version is upgraded in place, any other
    /// gets a new install.
    /// </summary>
    [Export]
    [PartCreationPolicy(CreationPolicy.Shared)]
    public class InstallAdvancedViewModel : ViewModelBase
    {
        public InstallAdvancedViewModel(CompositionContainer container) :
            base(container)
        {
            // The commands are built the same way whichever constructor runs.
            SetControlStates();
        }

        public InstallAdvancedViewModel()
        {
            SetControlStates();
        }

        public override void OnLoad(Model.Model model)
        {
            base.OnLoad(model);

            InstallFolder = model.InstallFolder;
            // The page instance is shared and shown again on each visit, so an error left from an
            // earlier visit is cleared here.
            FolderError = string.Empty;
        }

        private void SetControlStates()
        {
            _backCommand = new DelegateCommand(() =>
            {
                // Back goes to the upgrade page only when IsUpgrade finds both a nonzero earlier
                // version and its folder.
                _parent.ViewModel = _model.IsUpgrade() ?
                    (ViewModelBase)_container.GetExport<InstallUpgradeViewModel>().Value :
                    _container.GetExport<InstallTypeViewModel>().Value;
            });
            _nextCommand = new DelegateCommand(() =>
            {
                if (!IsValidFolder(InstallFolder))
                {
                    // An invalid folder only sets the message, and the model and current page stay
                    // as they were.
                    FolderError = Resources.Resource1.folder_invalid;
                    return;
                }

                _model.InstallFolder = InstallFolder;
                // The confirmation page reads this flag to decide whether to show its upgrade
                // line.
                _model.EnableUpgrade = _parent.DoesSelectedInstallFolderContainPreviousVersion();
                _parent.ViewModel = _container.GetExport<InstallConfirmationViewModel>().Value;
            });
            _browseCommand = new DelegateCommand(() =>
            {
                // A new picker is made each time, so no selection carries over from an earlier
                // browse.
                var folderBrowser = new FolderBrowserViewModel();
                folderBrowser.Closing += (_, ea) =>
                {
                    // An empty SelectedFolder means Cancel: the typed folder stays.
                    if (!string.IsNullOrEmpty(folderBrowser.SelectedFolder))
                    {
                        InstallFolder = folderBrowser.SelectedFolder;
                    }
                    CustomDialogVisible = false;
                };
                FolderBrowser = folderBrowser;
                CustomDialogVisible = true;
            });
        }

        /// <summary>
        /// A full path (from a drive or share root) that Windows can resolve.
        /// </summary>
        private static bool IsValidFolder(string folder)
        {
            // Blank gives false, and "Apps\Foo" is relative so it gives false. "C:\Program
            // Files\App" passes here and then depends on GetFullPath.
            if (string.IsNullOrWhiteSpace(folder) || folder.IndexOfAny(Path.GetInvalidPathChars()) >= 0 || !Path.IsPathRooted(folder))
            {
                return false;
            }

            try
            {
                // Only the three exceptions listed below count as invalid; any other exception
                // from GetFullPath still propagates to the caller.
                Path.GetFullPath(folder);
                return true;
            }
            catch (Exception ex) when (ex is ArgumentException || ex is NotSupportedException || ex is PathTooLongException)
            {
                return false;
            }
        }

        private string _installFolder;
        public string InstallFolder
        {
            get { return _installFolder; }
            set { SetProperty(ref _installFolder, value, "InstallFolder"); }
        }

        private string _folderError;
        public string FolderError
        {
            get { return _folderError; }
            set { SetProperty(ref _folderError, value, "FolderError"); }
        }

        private FolderBrowserViewModel _folderBrowser;
        public FolderBrowserViewModel FolderBrowser
        {
            get { return _folderBrowser; }
            set { SetProperty(ref _folderBrowser, value, "FolderBrowser"); }
        }

        private DelegateCommand _browseCommand;
        public ICommand BrowseCommand { get { return _browseCommand; } }
    }
}
