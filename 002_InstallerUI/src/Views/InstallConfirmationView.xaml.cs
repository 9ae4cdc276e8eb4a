using System.Windows.Controls;

namespace InstallerUI.Views
{
    public partial class InstallConfirmationView : UserControl
    {
        public InstallConfirmationView()
        {
            InitializeComponent();
        }
    }
}
