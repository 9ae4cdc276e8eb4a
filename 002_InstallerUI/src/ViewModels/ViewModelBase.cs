using System.ComponentModel;
using System.ComponentModel.Composition;
using System.ComponentModel.Composition.Hosting;
using System.Windows;
using System.Windows.Input;
using System.Windows.Interop;
using System.Windows.Media.Imaging;
using Microsoft.Practices.Prism.Commands;
using Microsoft.Practices.Prism.Mvvm;

namespace InstallerUI.ViewModels
{
    /// <summary>
    /// A page of the wizard. MEF creates each page through its parameterless constructor and then
    /// fills the parent and container imports; MainViewModel hands the shared model to OnLoad each
    /// time the page is shown. Back, Next and Cancel are the page's three buttons.
    /// </summary>
    public abstract class ViewModelBase : BindableBase
    {
        [Import]
        protected MainViewModel _parent;

        [Import]
        protected CompositionContainer _container;

        protected Model.Model _model;

        protected DelegateCommand _backCommand;
        protected DelegateCommand _nextCommand;
        private readonly DelegateCommand _cancelCommand;

        protected ViewModelBase()
        {
            // Cancel asks first: the main window's cancel dialog answers it.
            _cancelCommand = new DelegateCommand(() => { _parent.CancelVisible = true; });
        }

        protected ViewModelBase(CompositionContainer container)
            : this()
        {
            _container = container;
            _parent = container.GetExportedValue<MainViewModel>();
        }

        public virtual void OnLoad(Model.Model model)
        {
            _model = model;
        }

        private string _backText = Resources.Resource1.btn_back;
        public string BackText
        {
            get { return _backText; }
            set { SetProperty(ref _backText, value, "BackText"); }
        }

        private string _nextText = Resources.Resource1.btn_next;
        public string NextText
        {
            get { return _nextText; }
            set { SetProperty(ref _nextText, value, "NextText"); }
        }

        private bool _backVisible = true;
        public bool BackVisible
        {
            get { return _backVisible; }
            set { SetProperty(ref _backVisible, value, "BackVisible"); }
        }

        private bool _nextVisible = true;
        public bool NextVisible
        {
            get { return _nextVisible; }
            set { SetProperty(ref _nextVisible, value, "NextVisible"); }
        }

        private bool _cancelVisible = true;
        public bool CancelVisible
        {
            get { return _cancelVisible; }
            set { SetProperty(ref _cancelVisible, value, "CancelVisible"); }
        }

        /// <summary>
        /// The shield shown on Next when that button starts work needing elevation (a BitmapSource
        /// or null; the view's Image binds to it).
        /// </summary>
        private object _nextIcon;
        public object NextIcon
        {
            get { return _nextIcon; }
            set { SetProperty(ref _nextIcon, value, "NextIcon"); }
        }

        public ICommand BackCommand
        {
            get { return _backCommand; }
            set { SetProperty(ref _backCommand, (DelegateCommand)value, "BackCommand"); }
        }

        public ICommand NextCommand
        {
            get { return _nextCommand; }
            set { SetProperty(ref _nextCommand, (DelegateCommand)value, "NextCommand"); }
        }

        public ICommand CancelCommand
        {
            get { return _cancelCommand; }
        }

        /// <summary>
        /// A dialog of the page's own is open; the main window then greys the page as for its own
        /// dialogs.
        /// </summary>
        private bool _customDialogVisible;
        public bool CustomDialogVisible
        {
            get { return _customDialogVisible; }
            set
            {
                SetProperty(ref _customDialogVisible, value, "CustomDialogVisible");
                _parent.RaiseDialogVisible();
            }
        }

        /// <summary>
        /// The UAC shield when this process is not elevated, as the engine will then ask for
        /// elevation; null when it already runs as an administrator.
        /// </summary>
        protected BitmapSource GetUACIconIfNeeded()
        {
            if (new SystemCheckerHarness.SystemChecker().UserIsAdmin())
            {
                return null;
            }

            return Imaging.CreateBitmapSourceFromHIcon(System.Drawing.SystemIcons.Shield.Handle, Int32Rect.Empty, BitmapSizeOptions.FromEmptyOptions());
        }

        protected bool IsInDesignMode()
        {
            return DesignerProperties.GetIsInDesignMode(new DependencyObject());
        }
    }
}
