/*
 * Walks the full-UI wizard as a user would, running page commands through Session and checking the
 * page shown, dialog flags and the engine variables the UI sets. Each instance makes its own temp
 * folder and deletes it in Dispose. The cases cover the upgrade-or-new-folder choice after the
 * licence, folder validation, the folder browser, confirming a cancel, a files-in-use prompt
 * answered while the engine thread waits, the success page, and what Install passes to the engine.
 */
using System;
using System.IO;
using System.Threading;
using System.Windows.Threading;
using InstallerUI.Extensions;
using InstallerUI.Model;
using InstallerUI.ViewModels;
using Microsoft.Tools.WindowsInstallerXml.Bootstrapper;
using Xunit;

namespace InstallerUI.Tests
{
    public class WizardTests : IDisposable
    {
        /// <summary>
        /// The "N" format gives 32 hex digits with no hyphens, so each instance's folder name is
        /// unique.
        /// </summary>
        private readonly string temp = Path.Combine(Path.GetTempPath(), "InstallerUI.Tests." + Guid.NewGuid().ToString("N"));

        public WizardTests()
        {
            Directory.CreateDirectory(temp);
        }

        public void Dispose()
        {
            Directory.Delete(temp, true);
        }

        /// <summary>
        /// An earlier major version found by detection: after the licence, Upgrade keeps its folder,
        /// New folder offers a versioned default folder for a side-by-side install.
        /// </summary>
        [Theory]
        [InlineData(true)]
        [InlineData(false)]
        public void LicenceLeadsToUpgradeInPlaceOrANewFolder(bool inPlace)
        {
            // V20 is flagged installed with a folder, which the licence page's Next must turn into
            // the upgrade page.
            var s = Session.Start(LaunchAction.Install, Display.Full, "AccountsV20=1", "AccountsV20Location=/old/v20");
            s.Events.OnDetectComplete(0);

            var licence = s.Show<LicenceViewModel>();
            // Next stays disabled until the licence is accepted.
            Assert.False(licence.NextCommand.CanExecute(null));
            licence.LicenceAccepted = true;
            licence.NextCommand.Execute(null);

            var upgrade = Assert.IsType<InstallUpgradeViewModel>(s.Main.ViewModel);
            Assert.Equal("Version 20 is installed in this folder:", upgrade.UpgradeVersionString);
            if (inPlace)
            {
                // On this page Back is the in-place choice and lands on confirmation with the old
                // folder; Next goes to the folder page.
                upgrade.BackCommand.Execute(null);
                var confirm = Assert.IsType<InstallConfirmationViewModel>(s.Main.ViewModel);
                Assert.Equal("/old/v20", confirm.InstallFolder);
                Assert.Equal("Version 20 in this folder will be upgraded.", confirm.UpgradeText);
            }
            else
            {
                upgrade.NextCommand.Execute(null);
                var folder = Assert.IsType<InstallAdvancedViewModel>(s.Main.ViewModel);
                Assert.EndsWith(@"Contoso\Accounts v28", folder.InstallFolder.TrimEnd('/'));
            }
        }

        /// <summary>
        /// The folder page takes only a full path; a folder holding an earlier version (matched
        /// without regard to case or a trailing separator) is upgraded in place.
        /// </summary>
        [Theory]
        [InlineData("relative", null)]
        [InlineData("OLD20", "Version 20 in this folder will be upgraded.")]
        [InlineData("new", "")]
        public void FolderPageChecksTheFolderForAnEarlierVersion(string name, string upgradeText)
        {
            // The V20 folder is lower-case with a trailing "/", so the "OLD20" case differs in
            // both case and separator yet must match.
            var s = Session.Start(LaunchAction.Install, Display.Full, "AccountsV20=1", "AccountsV20Location=" + Path.Combine(temp, "old20") + "/");
            var page = s.Show<InstallAdvancedViewModel>();

            // "relative" is used as typed, not combined with temp, so it stays a relative path.
            page.InstallFolder = name == "relative" ? name : Path.Combine(temp, name);
            page.NextCommand.Execute(null);

            if (upgradeText == null)
            {
                // A rejected folder keeps the folder page up and sets its error text.
                Assert.Same(page, s.Main.ViewModel);
                Assert.Equal(Resources.Resource1.folder_invalid, page.FolderError);
                return;
            }
            var confirm = Assert.IsType<InstallConfirmationViewModel>(s.Main.ViewModel);
            Assert.Equal(upgradeText, confirm.UpgradeText);
            // UPGRADEVERSION is set only when the folder matched an earlier version.
            Assert.Equal(upgradeText != "", s.Engine.Numbers.ContainsKey("UPGRADEVERSION"));
        }

        [Theory]
        [InlineData(true)]
        [InlineData(false)]
        public void BrowseTakesTheChosenFolderUnlessCancelled(bool ok)
        {
            var s = Session.Start(LaunchAction.Install, Display.Full);
            var page = s.Show<InstallAdvancedViewModel>();
            var typed = page.InstallFolder;
            // With "New folder" already present, the browser's new-folder command must pick "New
            // folder (2)".
            Directory.CreateDirectory(Path.Combine(temp, "New folder"));

            page.BrowseCommand.Execute(null);
            Assert.True(s.Main.DialogVisible);
            var browser = page.FolderBrowser;
            browser.SelectedDirectory = new SelectableDirectory(new DirectoryInfo(temp), browser);
            browser.NewFolderCommand.Execute(null);
            (ok ? browser.OkCommand : browser.CancelCommand).Execute(null);

            // The new folder stays on disk even when the dialog is cancelled.
            Assert.True(Directory.Exists(Path.Combine(temp, "New folder (2)")));
            // OK takes the new folder's path; Cancel leaves what was in the box before browsing.
            Assert.Equal(ok ? Path.Combine(temp, "New folder (2)") : typed, page.InstallFolder);
            Assert.False(s.Main.DialogVisible);
        }

        [Fact]
        public void CancelAsksBeforeGoingToTheFailurePage()
        {
            var s = Session.Start(LaunchAction.Install, Display.Full);
            var page = s.Show<InstallTypeViewModel>();

            page.CancelCommand.Execute(null);
            Assert.True(s.Main.DialogVisible);
            // Answering No keeps the current page.
            s.Main.DialogNoCommand.Execute(null);
            Assert.Same(page, s.Main.ViewModel);

            page.CancelCommand.Execute(null);
            // Yes goes to the failure page and closes the dialog.
            s.Main.DialogYesCommand.Execute(null);
            Assert.IsType<InstallFailedViewModel>(s.Main.ViewModel);
            Assert.False(s.Main.DialogVisible);
        }

        /// <summary>
        /// The engine's files-in-use callback waits for the dialog's answer.
        /// </summary>
        [Theory]
        [InlineData("Retry", Result.Retry)]
        [InlineData("Ignore", Result.Ignore)]
        [InlineData("CloseApps", Result.Yes)]
        public void FilesInUseWaitsForTheUsersAnswer(string button, Result expected)
        {
            var s = Session.Start(LaunchAction.Install, Display.Full);
            var answer = Result.None;
            // The callback blocks until the user answers, so it runs on its own thread while the
            // test thread plays the UI thread.
            var engineThread = new Thread(() => { answer = s.Events.OnExecuteFilesInUse("AccountsCurrentBuild", 1, new[] { "Accounts.exe" }); });
            engineThread.Start();
            // Waits up to 5 seconds for the prompt to show before pressing a button.
            SpinWait.SpinUntil(() => s.Main.FilesInUseVisible, 5000);
            Assert.True(s.Main.DialogVisible);

            (button == "Retry" ? s.Main.DialogRetryCommand : button == "Ignore" ? s.Main.DialogIgnoreCommand : s.Main.DialogFIUCloseAppsCommand).Execute(null);

            // Join returns false if the callback is still blocked after 5 seconds.
            Assert.True(engineThread.Join(5000));
            // The close-apps button answers Yes.
            Assert.Equal(expected, answer);
        }

        /// <summary>
        /// After success, Back offers Launch, or Restart now when a restart is due; the restart is
        /// asked of the engine at shutdown.
        /// </summary>
        [Theory]
        [InlineData(ApplyRestart.None, "Launch", Result.None)]
        [InlineData(ApplyRestart.RestartRequired, "Restart now", Result.Restart)]
        public void SuccessPageOffersLaunchOrRestart(ApplyRestart restart, string back, Result shutdown)
        {
            // SUPPRESSAUCHECK is set to 1 instead of the 0 FakeEngine seeds.
            var s = Session.Start(LaunchAction.Install, Display.Full, "SUPPRESSAUCHECK=1");

            // A successful apply goes straight to the success page, with the restart kind deciding
            // the Back button.
            s.Events.OnApplyComplete(0, restart);

            var page = Assert.IsType<InstallSucceededViewModel>(s.Main.ViewModel);
            Assert.Equal(Resources.Resource1.succeeded_header_install, page.HeaderLabel);
            Assert.Equal(back, page.BackText);
            (restart == ApplyRestart.None ? page.NextCommand : page.BackCommand).Execute(null);
            Assert.True(Dispatcher.CurrentDispatcher.HasShutdownStarted);
            // OnShutdown returns Restart only when a restart was required.
            Assert.Equal(shutdown, s.Events.OnShutdown());
        }

        /// <summary>
        /// A data-service install only flags that; a full install passes the upgrade flag and, with
        /// the full UI, the chosen folder.
        /// </summary>
        [Theory]
        [InlineData(InstallApplication.ACCOUNTS, Display.Full, "1", "/apps/acc", "0")]
        [InlineData(InstallApplication.ACCOUNTS, Display.Passive, "1", null, "0")]
        [InlineData(InstallApplication.DATASERVICE, Display.Full, "0", null, "1")]
        public void InstallPassesTheChoicesToTheEngine(InstallApplication application, Display display, string enableUpgrade, string installDir, string dataServiceOnly)
        {
            var s = Session.Start(LaunchAction.Install, display);

            // The model is the same in every case; only the application and display mode change
            // the result.
            s.Main.Install(new Model.Model { Application = application, EnableUpgrade = true, InstallFolder = "/apps/acc" });

            Assert.Equal(enableUpgrade, s.Engine.Strings["ENABLEUPGRADE"]);
            // FakeEngine never seeds INSTALLDIR, so null means Install did not set it.
            Assert.Equal(installDir, s.Engine.Strings.ContainsKey("INSTALLDIR") ? s.Engine.Strings["INSTALLDIR"] : null);
            Assert.Equal(dataServiceOnly, s.Engine.Strings["DataServiceOnly"]);
            // Install ends by planning a single Install.
            Assert.Equal(LaunchAction.Install, Assert.Single(s.Engine.Plans));
        }
    }
}
