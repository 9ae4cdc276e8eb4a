using System;
using System.IO;
using System.Windows.Forms;
using LanreMex.Interfaces;
using LanreMex.Licensing;

namespace LanreMex
{
    internal static class Program
    {
        /// <summary>
        /// The licence credentials file in the program's data folder, beside its entitlements.
        /// </summary>
        internal static string CredentialsFile
        {
            get { return Path.Combine(Path.GetDirectoryName(LicenceSettings.GetEntitlementPath()), "Credentials.xml"); }
        }

        [STAThread]
        private static void Main()
        {
            // Adapters and the submission coordinator are found by MEF in ".".
            Directory.SetCurrentDirectory(AppDomain.CurrentDomain.BaseDirectory);
            Logger.Init();
            Application.EnableVisualStyles();

            if (CheckEntityForAutoUpdate.AutoUpdatesToInstall())
            {
                return;
            }

            CustomerEntitlement customerEntitlement;
            try
            {
                var credentials = File.Exists(CredentialsFile) ? LicenceFile.ReadCredentialsFromFile(CredentialsFile) : null;
                customerEntitlement = new LicensingHelper(credentials).CheckLicence();
            }
            catch (LicensingException ex)
            {
                MessageBox.Show(ex.Message, MainForm.APPLICATION_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return;
            }

            Application.Run(new MainForm(customerEntitlement));
        }
    }
}
