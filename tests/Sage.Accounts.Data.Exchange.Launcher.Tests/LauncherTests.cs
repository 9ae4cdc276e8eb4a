/*
 * These tests drive the launcher classes in front of a data exchange engine. Each test gets a new
 * temporary directory, which is named in the DATA_EXCHANGE_STORE environment variable before the
 * engine is initialised and is deleted afterwards. The config tests write settings through a
 * launcher and read them back both from that launcher and from the engine, under an adapter id
 * that depends on the version. The Office and SDI tests run sync, reset and backup jobs, then
 * check the job statuses recorded per dataset and job type. The SDI tests first write a portal
 * file of passcodes and applications, and the passcode and consent steps resolve against that
 * file.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Sage.Accounts.Data.Exchange.Adapter.Legacy;
using Sage.Accounts.Data.Exchange.Launcher;
using Sage.Core.Common.Security;
using Sage.Core.Microsoft.Graph.Entities;
using Sage.Data.Exchange.Engine;
using Sage.Data.Exchange.Model;
using Xunit;

// The engine keeps one store per process, so the tests run one at a time, each on its own store.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace Sage.Accounts.Data.Exchange.Launcher.Tests
{
    public class LauncherTests : IDisposable
    {
        /// <summary>
        /// Job statuses are read under this adapter id; the first config theory row shows it is
        /// also the id the parameterless AppAdapterLauncher uses.
        /// </summary>
        private const string AppAdapter = "Sage.Accounts.Data.Exchange.Adapter.AppAdapter.V25";
        private const string Dataset = "DS1";
        /// <summary>
        /// xUnit creates a new class instance for every test, so each test gets its own uniquely
        /// named store directory.
        /// </summary>
        private readonly string _store = Path.Combine(Path.GetTempPath(), "LauncherTests-" + Guid.NewGuid().ToString("N"));

        public LauncherTests()
        {
            Directory.CreateDirectory(_store);
            // The store path is put in the environment before Initialise runs, so that
            // initialisation can find this test's directory.
            Environment.SetEnvironmentVariable("DATA_EXCHANGE_STORE", _store);
            EngineLauncher.Initialise();
        }

        public void Dispose()
        {
            // The recursive delete also removes files the test or engine wrote, such as the portal
            // file and queued ledger file.
            Directory.Delete(_store, true);
        }

        /// <summary>
        /// Arguments come in pairs: a passcode, then raw JSON for the application, inserted without
        /// quotes. For example, ("111", "{\"domain\":\"banking\"}") writes
        /// [{"passcode":"111","application":{"domain":"banking"}}]. An odd trailing argument is
        /// dropped by the integer division, and passcodes are not escaped.
        /// </summary>
        private void Portal(params string[] passcodeAndApplication)
        {
            var items = Enumerable.Range(0, passcodeAndApplication.Length / 2)
                .Select(i => "{\"passcode\":\"" + passcodeAndApplication[2 * i] + "\",\"application\":" + passcodeAndApplication[2 * i + 1] + "}");
            File.WriteAllText(Path.Combine(_store, "sdi-portal.json"), "[" + string.Join(",", items) + "]");
        }

        private static List<JobStatus> Statuses()
        {
            // Returns every status recorded for the default adapter and dataset; callers use
            // Last() for the most recent.
            return EngineLauncher.GetState(AppAdapter, Dataset).JobStatuses;
        }

        private static void LinkDataset(OfficeAdapterLauncher office)
        {
            // The tenant and token cache from sign-in go to the connectivity adapter before
            // linking, because a sync on an unlinked dataset fails (see the job status test).
            var auth = new Auth().GetAuthResult();
            office.SetConnectivityAdapterConfig(new Config { TenantId = auth.TenantId, TokenCache = auth.TokenCache });
            office.LinkDataset(Dataset);
        }

        [Theory]
        [InlineData(0, "Sage.Accounts.Data.Exchange.Adapter.AppAdapter.V25")]
        [InlineData(24, "Sage.Accounts.Data.Exchange.Adapter.AppAdapter.V24")]
        public void AppAdapterConfigIsKeptUnderTheVersionedAdapterId(int version, string adapterId)
        {
            // Version 0 selects the parameterless constructor, whose id must end in V25; 24
            // selects the V24 id.
            var launcher = version == 0 ? new AppAdapterLauncher() : new AppAdapterLauncher(version);
            launcher.SetAppAdapterConfig(new Adapter.Config { DataPath = "data" + version });

            Assert.Equal("data" + version, launcher.GetAppAdapterConfig().DataPath);
            // Reading through EngineLauncher by id shows the config is stored in the engine, not
            // only held by the launcher instance.
            Assert.Equal("data" + version, EngineLauncher.GetAppAdapterConfig<Adapter.Config>(adapterId).DataPath);
        }

        [Theory]
        [InlineData(23, "Sage.Accounts.Office.Adapter.AppAdapter")]
        [InlineData(24, "Sage.Accounts.Office.Adapter.AppAdapter.V24")]
        public void LegacyConfigIsKeptUnderTheOfficeAdapterIdUnversionedFor23(int version, string adapterId)
        {
            // Version 23 maps to the Office adapter id with no version suffix, while 24 appends
            // ".V24".
            var launcher = new LegacyAppAdapterLauncher(version);
            launcher.SetAppAdapterConfig(new LegacyConfig { DataPath = "legacy" + version });

            Assert.Equal("legacy" + version, launcher.GetAppAdapterConfig().DataPath);
            Assert.Equal("legacy" + version, EngineLauncher.GetAppAdapterConfig<LegacyConfig>(adapterId).DataPath);
        }

        [Fact]
        public void JobStatusIsTheLastOfItsTypeAndDatasetOrNull()
        {
            var office = new OfficeAdapterLauncher();
            office.Initialise();
            // No job has run yet, so there is no status at all rather than a default one.
            Assert.Null(office.GetJobStatusState(Dataset, AdapterJobType.Sync));

            // A sync before linking does not throw; it records a Failed status.
            office.RunSync(Dataset);
            Assert.Equal(ScheduledTaskStatus.Failed, office.GetJobStatusState(Dataset, AdapterJobType.Sync).Status);

            LinkDataset(office);
            office.RunSync(Dataset);
            // Reset records its own job type, and the Sync status is still the Completed one from
            // the run just before, so each type is looked up separately.
            office.ResetSync(Dataset);

            Assert.Equal(ScheduledTaskStatus.Completed, office.GetJobStatusState(Dataset, AdapterJobType.Sync).Status);
            Assert.Equal(ScheduledTaskStatus.Completed, office.GetJobStatusState(Dataset, AdapterJobType.Reset).Status);
            // A job type that never ran and a dataset that was never used both give null.
            Assert.Null(office.GetJobStatusState(Dataset, AdapterJobType.Backup));
            Assert.Null(office.GetJobStatusState("DS2", AdapterJobType.Sync));
        }

        [Fact]
        public void OfficeAdapterUploadsQueuedFilesAndBacksThemUpByDate()
        {
            var office = new OfficeAdapterLauncher();
            LinkDataset(office);
            // Linking stores the signed-in tenant in the connectivity config.
            Assert.False(string.IsNullOrEmpty(office.GetConnectivityAdapterConfig().TenantId));
            var file = Path.Combine(_store, "ledger.csv");
            File.WriteAllText(file, "1200,10.00");
            // The file is queued before the sync, so the first backup can include it.
            office.AddFilesToQueue(Dataset, new[] { new FileUploadItem { FilePath = file } });

            office.RunSync(Dataset);
            // Backup after sync, then reset and backup again: the first backup holds the one
            // uploaded file and the second holds none.
            office.RunBackup(Dataset);
            office.ResetSync(Dataset);
            office.RunBackup(Dataset);

            var backups = office.ListBackup(Dataset);
            // backups[0] is the backup holding one file, and backups[1] the empty one taken after
            // the reset.
            Assert.Equal(new[] { 1, 0 }, backups.Select(b => b.Files));
            Assert.Contains("ledger.csv", office.GetBackup(Dataset, backups[0].BackupDate));
            Assert.DoesNotContain("ledger.csv", office.GetBackup(Dataset, backups[1].BackupDate));
            // A date one day before the first backup has no backup, so null is returned instead of
            // an empty result.
            Assert.Null(office.GetBackup(Dataset, backups[0].BackupDate.AddDays(-1)));
        }

        [Fact]
        public void SdiConsentStepsAndSyncByTag()
        {
            // Two applications: passcode 111 is Feeds in the banking domain, and 222 is Pay in the
            // payroll domain.
            Portal("111", "{\"name\":\"Feeds\",\"domain\":\"banking\"}", "222", "{\"name\":\"Pay\",\"domain\":\"payroll\"}");
            var sdi = new SdiAdapterLauncher();

            // A passcode that is not in the portal file throws instead of returning empty details.
            Assert.Throws<InvalidOperationException>(() => sdi.SubmitPasscode(Dataset, "999"));
            Assert.Equal("banking", sdi.SubmitPasscode(Dataset, "111").Application.Domain);
            // The approved integration exposes the application's JSON fields by name.
            Assert.Equal("Feeds", sdi.ApproveConsent(Dataset, "111").Application["name"]);
            sdi.SubmitPasscode(Dataset, "222");
            sdi.ApproveConsent(Dataset, "222");
            // Revoking 222 removes it, so only Feeds is left.
            sdi.RevokeConsent(Dataset, "222");
            Assert.Equal(new[] { "Feeds" }, sdi.GetIntegrations(Dataset).Select(i => i.Application["name"]));

            // A sync is tagged by domain; banking has an approved integration and completes, while
            // payroll was revoked and fails.
            sdi.RunSync(Dataset, "banking");
            Assert.Equal(ScheduledTaskStatus.Completed, sdi.GetJobStatusState(Dataset, AdapterJobType.Sync).Status);
            sdi.RunSync(Dataset, "payroll");
            Assert.Equal(ScheduledTaskStatus.Failed, sdi.GetJobStatusState(Dataset, AdapterJobType.Sync).Status);
#pragma warning disable 618
            sdi.ResetSync(Dataset);
#pragma warning restore 618
            // The reset's status carries the fixed tag shown, not a domain from the portal.
            Assert.Equal(new[] { "comp-nominalv1" }, Statuses().Last().RequiredTags);
        }

        [Fact]
        public void SyncForAllDomainsRunsOncePerDistinctDomain()
        {
            // Two banking apps, one payroll app, one with a numeric domain and one with no domain.
            Portal("1", "{\"domain\":\"banking\"}", "2", "{\"domain\":\"banking\"}", "3", "{\"domain\":\"payroll\"}",
                "4", "{\"domain\":7}", "5", "{\"name\":\"no domain\"}");
            var sdi = new SdiAdapterLauncher();
            foreach (var passcode in new[] { "1", "2", "3", "4", "5" })
            {
                sdi.SubmitPasscode(Dataset, passcode);
                sdi.ApproveConsent(Dataset, passcode);
            }

            // One sync is expected per distinct domain: banking once despite two apps, payroll
            // once, and one untagged sync shared by the numeric and missing domains, for 3 in all.
            sdi.RunSyncAllDomainsForDataset(Dataset);

            // Single() also checks that each sync status has exactly one tag.
            var tags = Statuses().Where(s => s.JobType == AdapterJobType.Sync).Select(s => s.RequiredTags.Single()).ToList();
            Assert.Equal(3, tags.Count);
            Assert.True(new HashSet<string> { "banking", "payroll", null }.SetEquals(tags));
        }

        [Fact]
        public void SignInGivesTheTenantAndTokenCache()
        {
            var result = new Auth().GetAuthResult();

            // The tenant must parse as a GUID, and the token cache must mention the graph service
            // address.
            Assert.True(Guid.TryParse(result.TenantId, out _));
            Assert.Contains("https://graph.microsoft.com", result.TokenCache);
        }

        /// <summary>
        /// Adapts IDataProvider, which the dialog calls, to SdiAdapterLauncher and ignores the two
        /// adapter ids.
        /// </summary>
        private class Provider : IDataProvider
        {
            private readonly SdiAdapterLauncher _sdi = new SdiAdapterLauncher();

            public IConsentDetails SubmitPasscode(string appAdapterId, string connectivityAdapterId, string datasetId, string passcode)
            {
                return _sdi.SubmitPasscode(datasetId, passcode);
            }

            public IIntegrationDetails ApproveConsent(string appAdapterId, string connectivityAdapterId, string datasetId, string passcode)
            {
                return _sdi.ApproveConsent(datasetId, passcode);
            }
        }

        /// <summary>Shows the dialog; a timer types the passcode, submits it, then approves when it can, else closes.</summary>
        private static bool ShowPasscodeDialog(string passcode, IEnumerable<string> supportedDomains)
        {
            // Counts ticks that found the form; ticks before the form opens do not advance it.
            var step = 0;
            // A Windows Forms timer ticks on the UI thread's message loop, which ShowDialog keeps
            // running, so the handler can drive the modal form.
            using (var timer = new Timer { Interval = 100 })
            {
                timer.Tick += (s, e) =>
                {
                    // Early ticks may come before the dialog is open; they do nothing and wait for
                    // the next tick.
                    var form = Application.OpenForms.OfType<Core.Desktop.UI.Sdi.PasscodeEntryForm>().FirstOrDefault();
                    if (form == null)
                    {
                        return;
                    }
                    var approve = (Button)form.Controls["approve"];
                    // True only on the first tick that finds the form, so the passcode is typed
                    // and submitted once.
                    if (step++ == 0)
                    {
                        form.Controls["passcode"].Text = passcode;
                        ((Button)form.Controls["submit"]).PerformClick();
                    }
                    else if (approve.Visible)
                    {
                        // Approve is visible only when the submitted consent can be approved.
                        approve.PerformClick();
                    }
                    else
                    {
                        // Closing without approving makes ShowDialog return false.
                        form.Close();
                    }
                };
                timer.Start();
                // The using block disposes the timer only after the dialog returns.
                return PasscodeEntryForm.ShowDialog(AppAdapter, "Sage.Data.Exchange.Sdi", Dataset, new Provider(), supportedDomains);
            }
        }

        [Theory]
        [InlineData("banking,payroll", true)]
        [InlineData("payroll", false)]
        [InlineData(null, false)]
        public void PasscodeDialogIsTrueOnlyForAnApprovedSupportedConsent(string supportedDomains, bool expected)
        {
            // Only banking is in the portal. A supported list that includes banking gets approved;
            // payroll alone or a null list does not.
            Portal("111", "{\"name\":\"Feeds\",\"domain\":\"banking\"}");

            Assert.Equal(expected, ShowPasscodeDialog("111", supportedDomains?.Split(',')));
            // A new launcher still sees the integration, so approval persists in the engine store
            // rather than in the Provider's launcher.
            Assert.Equal(expected ? 1 : 0, new SdiAdapterLauncher().GetIntegrations(Dataset).Count());
        }

        [Fact]
        public void PasscodeDialogRethrowsTheErrorItCaught()
        {
            Portal("111", "{\"name\":\"Feeds\",\"domain\":\"banking\"}");

            // The unknown passcode's InvalidOperationException comes back out of ShowDialog, with
            // a message that mentions the passcode.
            var error = Assert.Throws<InvalidOperationException>(() => ShowPasscodeDialog("999", new[] { "banking" }));
            Assert.Contains("passcode", error.Message);
        }

        [Theory]
        [InlineData("{\"Name\":\"Feeds\",\"Domain\":\"banking\"}", "banking")]
        [InlineData("{\"Name\":", null)]
        public void ApplicationDataParsesOrGivesNull(string json, string domain)
        {
            // Capitalised property names still parse, and truncated JSON gives null rather than an
            // exception; ?. turns that null into a null domain.
            Assert.Equal(domain, new ApplicationDataParser().Parse<ConsentApplication>(json)?.Domain);
        }
    }
}
