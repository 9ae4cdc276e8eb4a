using System.Windows.Controls;

namespace InstallerUI.Views
{
    public partial class InstallFailedView : UserControl
    {
        public InstallFailedView()
        {
            InitializeComponent();
        }
    }
}
