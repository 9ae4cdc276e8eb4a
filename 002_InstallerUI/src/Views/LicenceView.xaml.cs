using System.Windows.Controls;

namespace InstallerUI.Views
{
    public partial class LicenceView : UserControl
    {
        public LicenceView()
        {
            InitializeComponent();
        }
    }
}
