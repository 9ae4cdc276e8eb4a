using System.Windows;

namespace InstallerUI.Views
{
    /// <summary>
    /// The installer's window: the current page with its buttons, and the cancel and files-in-use
    /// dialogs of MainViewModel, its DataContext.
    /// </summary>
    public partial class MainWindow : Window
    {
        public MainWindow()
        {
            InitializeComponent();
        }
    }
}
