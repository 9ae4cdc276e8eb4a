using System.Windows.Controls;

namespace InstallerUI.Views
{
    public partial class InstallSucceededView : UserControl
    {
        public InstallSucceededView()
        {
            InitializeComponent();
        }
    }
}
