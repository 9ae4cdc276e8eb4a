/*
 * Drives the UI through the engine callbacks in their run order (detect, then plan, then apply)
 * via Session, and checks what it asks of FakeEngine: the plans recorded, the Apply count, the
 * exit code and whether dispatcher shutdown began. The cases cover unattended runs, a failed plan,
 * a related newer bundle that makes the run a downgrade, and the choice of version to upgrade from
 * the AccountsV* variables.
 */
using System.IO;
using System.Windows.Threading;
using InstallerUI.ViewModels;
using Microsoft.Tools.WindowsInstallerXml.Bootstrapper;
using Xunit;

namespace InstallerUI.Tests
{
    public class EngineRunTests
    {
        /// <summary>
        /// A failure HRESULT whose low 16 bits, 0x0643, are msiexec code 1603.
        /// </summary>
        private const int InstallFailure = unchecked((int)0x80070643);

        [Theory]
        [InlineData(LaunchAction.Install, Display.None)]
        [InlineData(LaunchAction.Install, Display.Passive)]
        [InlineData(LaunchAction.Layout, Display.None)]
        public void UnattendedRunPlansAppliesAndEndsWithTheApplyStatus(LaunchAction action, Display display)
        {
            var s = Session.Start(action, display);

            s.Events.OnDetectBegin(false, 3);
            s.Events.OnDetectComplete(0);
            // Without the full UI, detect completion goes straight to planning the launch action,
            // exactly once.
            Assert.Equal(action, Assert.Single(s.Engine.Plans));

            s.Events.OnPlanComplete(0);
            Assert.Equal(1, s.Engine.Applies);

            // The apply status, even a failure, becomes the bootstrapper's exit code.
            s.Events.OnApplyComplete(InstallFailure, ApplyRestart.None);
            Assert.Equal(InstallFailure, s.Bootstrapper.ExitCode);
            Assert.True(Dispatcher.CurrentDispatcher.HasShutdownStarted);
        }

        [Fact]
        public void FailedPlanIsNotApplied()
        {
            var s = Session.Start(LaunchAction.Install, Display.None);

            // A nonzero plan status must stop the run before Apply.
            s.Events.OnPlanComplete(InstallFailure);

            Assert.Equal(0, s.Engine.Applies);
        }

        /// <summary>
        /// Once any related bundle is newer, the run stays a downgrade, and detection says so and
        /// ends the run without a plan.
        /// </summary>
        [Fact]
        public void DowngradeIsFlaggedForTheRestOfTheRun()
        {
            var s = Session.Start(LaunchAction.Install, Display.None);

            s.Events.OnDetectRelatedBundle("{NEWER}", RelationType.Upgrade, "", true, Engine.VersionToLong(new System.Version(29, 0, 0, 0)), RelatedOperation.Downgrade);
            s.Events.OnDetectRelatedBundle("{OLDER}", RelationType.Upgrade, "", true, Engine.VersionToLong(new System.Version(27, 0, 0, 0)), RelatedOperation.MajorUpgrade);
            s.Events.OnDetectComplete(0);

            Assert.True(s.Main.Downgrade);
            Assert.Contains("Sorry, we do not support downgrades.", s.Engine.Log);
            Assert.Empty(s.Engine.Plans);
            Assert.True(Dispatcher.CurrentDispatcher.HasShutdownStarted);
        }

        /// <summary>
        /// Detection keeps the oldest earlier version found; the V24 bundle is removed during the
        /// upgrade only when V24 is the version being upgraded.
        /// </summary>
        [Theory]
        [InlineData(true, 20, RequestState.Absent)]
        [InlineData(false, 24, RequestState.ForceAbsent)]
        public void DetectionPicksTheVersionToUpgrade(bool alsoV20, int expectedVersion, RequestState expectedV24State)
        {
            // Both V24 and, optionally, V20 are marked installed with folders, on top of the V24
            // related bundle detected below.
            var s = Session.Start(LaunchAction.Install, Display.None, "ENABLEUPGRADE=1",
                "AccountsV24=1", "AccountsV24Location=/old/v24",
                "AccountsV20=" + (alsoV20 ? "1" : "0"), "AccountsV20Location=/old/v20");

            s.Events.OnDetectRelatedBundle("{V24}", RelationType.Detect, "", true, Engine.VersionToLong(new System.Version(24, 0, 0, 0)), RelatedOperation.None);
            s.Events.OnDetectComplete(0);
            var state = RequestState.Absent;
            s.Events.OnPlanRelatedBundle("{V24}", ref state);

            // With V20 present the oldest, 20, is chosen and V24 keeps the Absent state passed in;
            // with only V24 it is chosen and forced absent.
            Assert.Equal(expectedVersion, s.Engine.Numbers["UPGRADEVERSION"]);
            Assert.Equal(expectedV24State, state);
        }

        [Fact]
        public void EarlierVersionWithoutAFolderIsNotRecorded()
        {
            // V20 is flagged installed but has an empty folder, so it cannot be offered for
            // upgrade.
            var s = Session.Start(LaunchAction.Install, Display.None, "AccountsV20=1", "AccountsV20Location=");

            s.Events.OnDetectComplete(0);

            Assert.False(s.Engine.Numbers.ContainsKey("UPGRADEVERSION"));

            var page = s.Show<InstallAdvancedViewModel>();
            page.InstallFolder = Path.Combine(Path.GetTempPath(), "new");
            page.NextCommand.Execute(null);
            // A new folder with no recorded earlier version leaves the confirmation page with no
            // upgrade text.
            Assert.Equal("", Assert.IsType<InstallConfirmationViewModel>(s.Main.ViewModel).UpgradeText);
        }
    }
}
