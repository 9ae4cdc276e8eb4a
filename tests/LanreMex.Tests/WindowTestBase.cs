using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Security.Cryptography;
using System.Text;
using System.Windows.Forms;
using System.Xml.Serialization;
using LanreMex.Calteza;
using LanreMex.Interfaces;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace LanreMex.Tests
{
    /// <summary>
    /// Each test runs in the output folder (where MEF finds the adapters and the coordinator) with
    /// its own local application data folder (XDG_DATA_HOME under Mono), coordinator store and
    /// auto-update folder. Modal dialogs are answered from a timer that finds them in
    /// Application.OpenForms while the window's code waits in ShowDialog.
    /// </summary>
    public abstract class WindowTestBase : IDisposable
    {
        protected const string CaltezaModule = "QuaviTia.MMD.MTDBridgeUtility.Calteza.Line500";
        private const string HandOffKey = "{SUBMISSION-FILE-KEY-PLACEHOLDER}";
        private static readonly string[] Variables = { "XDG_DATA_HOME", "COMPLIANCE_CLOUD_DIR", "AUTOUPDATE_DIR" };

        private readonly string _root = Path.Combine(Path.GetTempPath(), "lanremex-tests-" + Guid.NewGuid().ToString("N"));
        private readonly string _previousDirectory = Environment.CurrentDirectory;
        private readonly string[] _previousValues = Variables.Select(Environment.GetEnvironmentVariable).ToArray();

        /// <summary>The texts of the dialogs shown, in order (a message box's message, else the title).</summary>
        protected readonly List<string> Shown = new List<string>();

        protected WindowTestBase()
        {
            foreach (var variable in Variables)
            {
                Directory.CreateDirectory(Path.Combine(_root, variable));
                Environment.SetEnvironmentVariable(variable, Path.Combine(_root, variable));
            }
            Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory;
            TestLedgerAdapter.Calls.Clear();

            // Without MONO_IOMAP a Windows-style "Contoso\LanreMex" is one folder name to the file
            // API, but the XML readers (through Uri) split it in two; a link gives them that
            // spelling, as MONO_IOMAP=all would.
            if (string.IsNullOrEmpty(Environment.GetEnvironmentVariable("MONO_IOMAP")))
            {
                foreach (var folder in new[] { @"Contoso\LanreMex", @"Sage\LanreMex" })
                {
                    var parts = folder.Split('\\');
                    Directory.CreateDirectory(Path.Combine(LocalAppData, parts[0]));
                    symlink(Path.Combine(LocalAppData, folder), Path.Combine(LocalAppData, parts[0], parts[1]));
                }
            }
        }

        [DllImport("libc")]
        private static extern int symlink(string target, string link);

        public virtual void Dispose()
        {
            foreach (Form form in Application.OpenForms.Cast<Form>().ToList())
            {
                form.Dispose();
            }
            Environment.CurrentDirectory = _previousDirectory;
            for (var i = 0; i < Variables.Length; i++)
            {
                Environment.SetEnvironmentVariable(Variables[i], _previousValues[i]);
            }
            Directory.Delete(_root, true);
        }

        protected static string LocalAppData => Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData);

        /// <summary>The folder the window archives a submission in (as it builds it).</summary>
        protected static string ArchiveFolder(string taxRegistrationNumber, string yearMonth) =>
            Path.Combine(LocalAppData, @"Contoso\LanreMex", MainForm.SUBMISSIONS_FOLDER, taxRegistrationNumber, yearMonth);

        protected static string CaltezaFolder => Path.Combine(LocalAppData, @"Sage\MTDTemp\");

        protected string CoordinatorStore => Path.Combine(_root, "COMPLIANCE_CLOUD_DIR", "submissions.txt");

        protected string AutoUpdateFolder => Path.Combine(_root, "AUTOUPDATE_DIR");

        /// <summary>Writes the Calteza hand-off file the way the accounting product does.</summary>
        protected static void WriteCaltezaHandOff(string version = "7.1")
        {
            var taxReturn = new TaxReturn
            {
                CompanyName = "Calteza Trading Ltd", TaxRegistrationNumber = "GB123456789", Product = "Line 500", Version = version, ServicePack = "SP2",
                StartDate = new DateTime(2024, 1, 1), EndDate = new DateTime(2024, 3, 31),
                Box1 = 100.10m, Box2 = 2m, Box3 = 102.10m, Box4 = 40m, Box5 = 62.10m, Box6 = 500.99m, Box7 = 200.50m, Box8 = 3m, Box9 = 4m
            };
            var xml = new StringWriter();
            new XmlSerializer(typeof(TaxReturn)).Serialize(xml, taxReturn);
            var plain = Encoding.ASCII.GetBytes(xml.ToString());

            Directory.CreateDirectory(CaltezaFolder);
            var pdb = new Rfc2898DeriveBytes(HandOffKey, Encoding.Unicode.GetBytes(HandOffKey));
            using (var aes = new RijndaelManaged { Padding = PaddingMode.ANSIX923 })
            {
                aes.Key = pdb.GetBytes(aes.KeySize / 8);
                aes.IV = pdb.GetBytes(aes.BlockSize / 8);
                using (var file = new FileStream(Path.Combine(CaltezaFolder, "Submission.xml"), FileMode.Create))
                using (var crypt = new CryptoStream(file, aes.CreateEncryptor(), CryptoStreamMode.Write))
                {
                    crypt.Write(plain, 0, plain.Length);
                }
            }
        }

        /// <summary>An entitlement as the licence check gives it, with one software licence.</summary>
        protected static CustomerEntitlement Entitlement(string module = CaltezaModule, string licensedVersion = "1.00", int daysToExpiry = 365)
        {
            var software = new SoftwareEntitlement
            {
                SoftwareID = "QuaviTia.MMD.MTDBridgeUtility", SoftwareName = "MTD Submissions", SoftwareVersion = "1.0",
                SoftwareSerialNumber = "SN-0001", LicenceExpiryDate = DateTime.Today.AddDays(daysToExpiry)
            };
            software.Modules.Add(new ModuleEntitlement { Name = module, LicensedVersion = licensedVersion });
            return new CustomerEntitlement
            {
                AccountNumber = "ACC-42", CombinedSerialNumber = "SN-0001", ExpiryDate = software.LicenceExpiryDate,
                SoftwareEntitlements = new List<SoftwareEntitlement> { software }
            };
        }

        /// <summary>Builds the window on the entitlement (as after the licence check) and shows it.</summary>
        protected static MainForm ShowWindow(CustomerEntitlement customerEntitlement)
        {
            var form = new MainForm(customerEntitlement);
            form.Show();
            Application.DoEvents();
            return form;
        }

        protected static T Get<T>(object owner, string field) =>
            (T)owner.GetType().GetField(field, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(owner);

        /// <summary>Runs the action; each modal dialog it opens gets the next answer (Cancel when none is left).</summary>
        protected void Do(Action action, params Action<Form>[] answers)
        {
            var pending = new Queue<Action<Form>>(answers);
            var handled = new HashSet<Form>();
            Exception failure = null;
            using (var timer = new Timer { Interval = 25 })
            {
                timer.Tick += (s, e) =>
                {
                    foreach (var dialog in Application.OpenForms.Cast<Form>().Where(f => f.Modal && f.Visible && handled.Add(f)).ToList())
                    {
                        var text = dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance)?.GetValue(dialog) as string;
                        Shown.Add(text ?? dialog.Text);
                        try
                        {
                            (pending.Count > 0 ? pending.Dequeue() : Press(DialogResult.Cancel))(dialog);
                        }
                        catch (Exception ex)
                        {
                            failure = failure ?? ex;
                            dialog.DialogResult = DialogResult.Cancel;
                        }
                    }
                };
                timer.Start();
                action();
            }
            Assert.True(failure == null, failure?.ToString());
            Assert.Empty(pending);
        }

        protected static Action<Form> Press(DialogResult result) => dialog => dialog.DialogResult = result;

        /// <summary>Selects a row of the dialog's list and presses its OK button.</summary>
        protected static Action<Form> Pick(int row, Action<DataGridView> look = null) => dialog =>
        {
            var grid = dialog.Controls.OfType<DataGridView>().Single();
            look?.Invoke(grid);
            grid.ClearSelection();
            grid.Rows[row].Selected = true;
            ((Button)dialog.AcceptButton).PerformClick();
        };

        protected static string[] Cells(DataGridViewRow row) => row.Cells.Cast<DataGridViewCell>().Select(c => Convert.ToString(c.Value)).ToArray();
    }
}
