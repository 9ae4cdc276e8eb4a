using System.Windows.Controls;

namespace InstallerUI.Views
{
    public partial class InstallProgressView : UserControl
    {
        public InstallProgressView()
        {
            InitializeComponent();
        }
    }
}
