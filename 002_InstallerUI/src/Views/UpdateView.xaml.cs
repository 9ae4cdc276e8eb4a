/*
 * Code-behind for the update page; the constructor only loads the XAML-defined layout through
 * InitializeComponent, and the page holds no other logic.
 */
using InstallerUI.Extensions;
using InstallerUI.Model;
using InstallerUI.Resources;
using InstallerUI.ViewModels;
using Microsoft.Practices.Prism.Commands;
using System.Windows;
using System.Windows.Controls;

namespace InstallerUI.Views
{
    /// <summary>
    /// Interaction logic for UpdateView.xaml
    /// </summary>
    public partial class UpdateView : UserControl
    {
        public UpdateView()
        {
            InitializeComponent();
        }

    }
}
