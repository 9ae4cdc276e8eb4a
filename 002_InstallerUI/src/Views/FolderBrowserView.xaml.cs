/*
 * Builds this user control's elements from its XAML markup when it is constructed.
 */
using System.Windows.Controls;

namespace InstallerUI.Views
{
    public partial class FolderBrowserView : UserControl
    {
        public FolderBrowserView()
        {
            InitializeComponent();
        }
    }
}
