/*
 * Constructing the control loads its elements from the XAML markup paired with it.
 */
using System.Windows.Controls;

namespace InstallerUI.Views
{
    public partial class InstallAdvancedView : UserControl
    {
        public InstallAdvancedView()
        {
            InitializeComponent();
        }
    }
}
