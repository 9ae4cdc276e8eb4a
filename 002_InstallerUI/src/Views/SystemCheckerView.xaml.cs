using System.Windows.Controls;

namespace InstallerUI.Views
{
    public partial class SystemCheckerView : UserControl
    {
        public SystemCheckerView()
        {
            InitializeComponent();
        }
    }
}
