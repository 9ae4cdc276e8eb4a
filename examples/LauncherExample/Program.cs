// Example for the launcher library: does the host's part (a store folder for the engine, the
// portal's consent requests, a file to upload, closing the passcode dialog as a user would) and
// runs each launcher job, printing the results.
using System;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Newtonsoft.Json;
using Sage.Accounts.Data.Exchange.Adapter;
using Sage.Accounts.Data.Exchange.Adapter.Legacy;
using Sage.Accounts.Data.Exchange.Launcher;
using Sage.Core.Common.Security;
using FileUploadItem = Sage.Core.Microsoft.Graph.Entities.FileUploadItem;
using Sage.Data.Exchange.Engine;
using Sage.Data.Exchange.Model;

namespace LauncherExample
{
    internal static class Program
    {
        /// <summary>
        /// Every job and every status lookup below uses this one dataset id.
        /// </summary>
        private const string Dataset = "DEMO-COMPANY";

        [STAThread]
        private static int Main()
        {
            // Makes a fresh folder for each run ("N" gives the GUID as 32 hex digits). It is named
            // in DATA_EXCHANGE_STORE before any launcher object is created, and it is removed
            // recursively at the end.
            var store = Path.Combine(Path.GetTempPath(), "LauncherExample-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(store);
            Environment.SetEnvironmentVariable("DATA_EXCHANGE_STORE", store);
            // Six portal consent requests, keyed by passcode. The loop below approves 111111,
            // 222222, 333333 and 666666; 444444 is submitted and then revoked; 555555 is left for
            // the passcode dialog to enter.
            File.WriteAllText(Path.Combine(store, "sdi-portal.json"), @"[
  { ""passcode"": ""111111"", ""application"": { ""name"": ""Bank feeds"", ""domain"": ""banking"" } },
  { ""passcode"": ""222222"", ""application"": { ""name"": ""Payroll"", ""domain"": ""payroll"" } },
  { ""passcode"": ""333333"", ""application"": { ""name"": ""Bank rules"", ""domain"": ""banking"" } },
  { ""passcode"": ""444444"", ""application"": { ""name"": ""Contacts"", ""domain"": ""crm"" } },
  { ""passcode"": ""666666"", ""application"": { ""name"": ""Expenses"", ""domain"": ""payroll"" } },
  { ""passcode"": ""555555"", ""application"": { ""name"": ""Bank payments"", ""domain"": ""banking"" } }
]");

            // App adapter config, current and legacy (version 23) adapters.
            var office = new OfficeAdapterLauncher();
            // Initialise is called before any other method of this launcher.
            office.Initialise();
            office.SetAppAdapterConfig(new Config { DataPath = @"C:\ProgramData\Accounts\COMPANY.000", UserName = "manager" });
            var config = office.GetAppAdapterConfig();
            Console.WriteLine("App adapter config: {0} as {1}", config.DataPath, config.UserName);
            var legacy = new LegacyAppAdapterLauncher(23);
            legacy.SetAppAdapterConfig(new LegacyConfig { DataPath = @"C:\ProgramData\Accounts23\COMPANY.000", UserName = "manager" });
            Console.WriteLine("Legacy adapter config: {0}", legacy.GetAppAdapterConfig().DataPath);

            // Office adapter: a sync before linking fails; sign in, link, queue a file, sync.
            office.RunSync(Dataset);
            // Print shows "no status" when the launcher holds no state for the job.
            Print("Sync before linking", office.GetJobStatusState(Dataset, AdapterJobType.Sync));
            // Only the tenant and the token cache's length are printed; the cache itself goes into
            // the connectivity config below.
            var auth = new Auth().GetAuthResult();
            Console.WriteLine("Sign-in: tenant {0}, token cache of {1} characters", auth.TenantId, auth.TokenCache.Length);
            office.SetConnectivityAdapterConfig(new Sage.Core.Microsoft.Graph.Entities.Config { TenantId = auth.TenantId, TokenCache = auth.TokenCache, WorkbookFolder = "Accounts" });
            Console.WriteLine("Connectivity config tenant: {0}", office.GetConnectivityAdapterConfig().TenantId);
            office.LinkDataset(Dataset);
            var file = Path.Combine(store, "trial-balance.csv");
            // One debit and one credit of 1500.00, so the trial balance nets to zero.
            File.WriteAllText(file, "Account,Debit,Credit\n1200,1500.00,\n4000,,1500.00\n");
            // The file is queued after linking, so the next sync has a file to carry.
            office.AddFilesToQueue(Dataset, new[] { new FileUploadItem { FilePath = file } });
            office.RunSync(Dataset);
            Print("Sync after linking", office.GetJobStatusState(Dataset, AdapterJobType.Sync));

            // Backups: run, list, get.
            office.RunBackup(Dataset);
            Print("Backup", office.GetJobStatusState(Dataset, AdapterJobType.Backup));
            // Last() below takes the date of the final listed backup; with an empty list it would
            // throw InvalidOperationException.
            var backups = office.ListBackup(Dataset);
            foreach (var b in backups)
            {
                Console.WriteLine("Backup listed: {0:yyyy-MM-dd HH:mm:ss}, {1} file(s)", b.BackupDate, b.Files);
            }
            Console.WriteLine("Backup content: {0}", office.GetBackup(Dataset, backups.Last().BackupDate));
            // The reset's status is read under its own job type, Reset, not Sync.
            office.ResetSync(Dataset);
            Print("Reset", office.GetJobStatusState(Dataset, AdapterJobType.Reset));

            // SDI adapter: passcodes, consents, integrations, syncs.
            var sdi = new SdiAdapterLauncher();
            // Each passcode is submitted first to get its consent request, then approved to get an
            // integration id.
            foreach (var passcode in new[] { "111111", "222222", "333333", "666666" })
            {
                var consent = sdi.SubmitPasscode(Dataset, passcode);
                Console.WriteLine("Passcode {0}: {1} ({2}) asks for consent", passcode, consent.Application.Name, consent.Application.Domain);
                Console.WriteLine("Approved: integration {0}", sdi.ApproveConsent(Dataset, passcode).Id);
            }
            // 444444 is revoked while still waiting and 222222 after being approved, so revoking
            // is exercised in both states.
            sdi.SubmitPasscode(Dataset, "444444");
            sdi.RevokeConsent(Dataset, "444444");
            sdi.RevokeConsent(Dataset, "222222");
            Console.WriteLine("Revoked 444444 (waiting) and 222222 (approved)");
            // ToList takes a snapshot before the dialog adds another integration; integrations[0]
            // further down comes from this snapshot.
            var integrations = sdi.GetIntegrations(Dataset).ToList();
            // Application is read as a keyed collection with "name" and "domain" entries.
            Console.WriteLine("Integrations: {0}", string.Join(", ", integrations.Select(i => i.Application["name"] + "/" + i.Application["domain"])));
            // Each tag sync is followed by its own status read, since both runs share the Sync job
            // type for this dataset.
            sdi.RunSync(Dataset, "banking");
            Print("SDI sync by tag banking", sdi.GetJobStatusState(Dataset, AdapterJobType.Sync));
            sdi.RunSync(Dataset, "payroll");
            Print("SDI sync by tag payroll", sdi.GetJobStatusState(Dataset, AdapterJobType.Sync));
            // Job statuses are counted before the all-domains sync, so Skip(before) leaves only
            // the ones that sync added. For example, with 4 before and 7 after, the last 3 are
            // printed, each with its tags and status.
            var before = EngineLauncher.GetState("Sage.Accounts.Data.Exchange.Adapter.AppAdapter.V25", Dataset).JobStatuses.Count;
            sdi.RunSyncAllDomainsForDataset(Dataset);
            var syncs = EngineLauncher.GetState("Sage.Accounts.Data.Exchange.Adapter.AppAdapter.V25", Dataset).JobStatuses.Skip(before);
            Console.WriteLine("Sync for all domains: {0}", string.Join(", ", syncs.Select(s => string.Join(",", s.RequiredTags) + " " + s.JobState.Status)));

            // The passcode dialog, typed into and approved by a timer as a user would.
            var timer = new Timer { Interval = 300 };
            var step = 0;
            timer.Tick += (s, e) =>
            {
                // On an early tick the dialog may not be open yet; such ticks do nothing and leave
                // step unchanged.
                var form = Application.OpenForms.OfType<Sage.Core.Desktop.UI.Sdi.PasscodeEntryForm>().FirstOrDefault();
                if (form == null)
                {
                    return;
                }
                // step counts the ticks that found the dialog. At 0 the passcode is typed and
                // submitted; at 1 the consent details are printed and approved, and the timer
                // stops.
                if (step++ == 0)
                {
                    form.Controls["passcode"].Text = "555555";
                    ((Button)form.Controls["submit"]).PerformClick();
                }
                else
                {
                    Console.WriteLine("Dialog: {0}", form.Controls["details"].Text);
                    ((Button)form.Controls["approve"]).PerformClick();
                    timer.Stop();
                }
            };
            timer.Start();
            // The data provider routes the dialog's calls to the same SDI launcher, with the
            // banking and payroll tags offered.
            var approved = PasscodeEntryForm.ShowDialog("Sage.Accounts.Data.Exchange.Adapter.AppAdapter.V25", "Sage.Data.Exchange.Sdi", Dataset,
                new LauncherDataProvider(sdi), new[] { "banking", "payroll" });
            Console.WriteLine("Passcode dialog result: {0}; integrations now {1}", approved, sdi.GetIntegrations(Dataset).Count());

            // Application data.
            var parser = new ApplicationDataParser();
            // Round-trips the first snapshot integration's application entries through JSON so
            // they can be read as a typed ConsentApplication.
            var data = parser.Parse<ConsentApplication>(JsonConvert.SerializeObject(integrations[0].Application));
            Console.WriteLine("Parsed application data: {0} ({1})", data.Name, data.Domain);
            // This JSON is cut off mid-object. The line prints "null" when Parse returns null and
            // "an object" otherwise.
            Console.WriteLine("Parsed bad application data: {0}", parser.Parse<ConsentApplication>("{ name: ") == null ? "null" : "an object");
            // The recursive delete removes the portal file, the CSV and anything the engine wrote
            // to the store.
            Directory.Delete(store, true);
            return 0;
        }

        private static void Print(string job, PersistentScheduledTaskState state)
        {
            Console.WriteLine("{0}: {1}", job, state == null ? "no status" : state.Status + " - " + state.Message);
        }

        /// <summary>The host's data provider for the passcode dialog.</summary>
        private class LauncherDataProvider : IDataProvider
        {
            private readonly SdiAdapterLauncher _sdi;

            public LauncherDataProvider(SdiAdapterLauncher sdi)
            {
                _sdi = sdi;
            }

            /// <summary>
            /// Both adapter ids are ignored; only the dataset and passcode reach the SDI launcher.
            /// </summary>
            public IConsentDetails SubmitPasscode(string appAdapterId, string connectivityAdapterId, string datasetId, string passcode)
            {
                return _sdi.SubmitPasscode(datasetId, passcode);
            }

            /// <summary>
            /// Same routing as SubmitPasscode.
            /// </summary>
            public IIntegrationDetails ApproveConsent(string appAdapterId, string connectivityAdapterId, string datasetId, string passcode)
            {
                return _sdi.ApproveConsent(datasetId, passcode);
            }
        }
    }
}
