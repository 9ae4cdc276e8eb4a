using System.Windows.Controls;

namespace InstallerUI.Views
{
    public partial class UninstallView : UserControl
    {
        public UninstallView()
        {
            InitializeComponent();
        }
    }
}
