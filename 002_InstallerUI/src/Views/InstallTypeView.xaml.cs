using System.Windows.Controls;

namespace InstallerUI.Views
{
    public partial class InstallTypeView : UserControl
    {
        public InstallTypeView()
        {
            InitializeComponent();
        }
    }
}
