using System.Windows.Controls;

namespace InstallerUI.Views
{
    public partial class InstallUpgradeView : UserControl
    {
        public InstallUpgradeView()
        {
            InitializeComponent();
        }
    }
}
