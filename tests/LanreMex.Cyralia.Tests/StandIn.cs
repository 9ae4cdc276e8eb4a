using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using LanreMex.Interfaces;
using Microsoft.Win32;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace LanreMex.Cyralia.Tests
{
    /// <summary>
    /// Points the adapter at the stand-in client (copied into CyraliaClient/ by the build) through
    /// the registry value the adapter reads, gives the stand-in a fresh data file, and answers the
    /// logon form.
    /// </summary>
    internal static class StandIn
    {
        internal static readonly string BaseFolder = AppDomain.CurrentDomain.BaseDirectory;

        /// <summary>Data files written by NewData, deleted when a test ends.</summary>
        internal static readonly List<string> Files = new List<string>();

        private static string Const(string name)
        {
            return (string)typeof(Initiator).GetField(name, BindingFlags.Static | BindingFlags.NonPublic).GetValue(null);
        }

        /// <summary>Sets (or, for null, removes) the install location, flushed to the registry files.</summary>
        internal static void SetInstallLocation(string folder)
        {
            using (RegistryKey key = Registry.CurrentUser.CreateSubKey(Const("REG_PATH")))
            {
                if (folder == null)
                {
                    key.DeleteValue(Const("REGKEY_VALUE"), false);
                }
                else
                {
                    key.SetValue(Const("REGKEY_VALUE"), folder);
                }
                key.Flush();
            }
        }

        /// <summary>Writes the client's data (users, companies, periods, transactions) to a new file.</summary>
        internal static string NewData(string companies, string version = "20.00.13")
        {
            SetInstallLocation(Path.Combine(BaseFolder, "CyraliaClient"));
            string file = Path.Combine(Path.GetTempPath(), "cyralia-" + Guid.NewGuid().ToString("N") + ".xml");
            File.WriteAllText(file, "<Client Version='" + version + "' InstallationType='Standard'>"
                + "<User Name='manager' Password='secret' />" + companies + "</Client>");
            Environment.SetEnvironmentVariable("CYRALIA_DATA", file);
            Files.Add(file);
            return file;
        }

        /// <summary>The adapter as the window finds it: MEF over LanreMex.*.dll in the working folder.</summary>
        internal static IAdapter Adapter()
        {
            Environment.CurrentDirectory = BaseFolder;
            return Adapters.GetAdapters().OfType<Adapter>().Single();
        }

        /// <summary>
        /// Runs call while a timer answers the logon form it opens: fills in the user name and
        /// password and presses OK, or presses Cancel when userName is null.
        /// </summary>
        internal static T WithLogon<T>(string userName, string password, Func<T> call, out bool formShown)
        {
            bool shown = false;
            using (Timer timer = new Timer { Interval = 50 })
            {
                timer.Tick += (sender, e) =>
                {
                    LogonForm form = System.Windows.Forms.Application.OpenForms.OfType<LogonForm>().FirstOrDefault();
                    if (form == null || !form.Visible)
                    {
                        return;
                    }
                    shown = true;
                    if (userName == null)
                    {
                        ((Button)form.CancelButton).PerformClick();
                        return;
                    }
                    form.Controls["userNameTextBox"].Text = userName;
                    form.Controls["passwordTextBox"].Text = password;
                    ((Button)form.AcceptButton).PerformClick();
                };
                timer.Start();
                try
                {
                    return call();
                }
                finally
                {
                    formShown = shown;
                }
            }
        }
    }
}
