/*
 * Checks the failure page's message and help link. The first test runs a whole failed install
 * through the engine callbacks, with a bundle data file that maps package ids to display names;
 * the others build a Model by hand with NewModel and call OnLoad on InstallFailedViewModel
 * directly, skipping the engine.
 */
using System.Collections.Generic;
using System.IO;
using ErrorEventArgs = Microsoft.Tools.WindowsInstallerXml.Bootstrapper.ErrorEventArgs;
using System.Reflection;
using InstallerUI.ViewModels;
using Microsoft.Tools.WindowsInstallerXml.Bootstrapper;
using Xunit;

namespace InstallerUI.Tests
{
    public class FailurePageTests
    {
        [Fact]
        public void FailedInstallListsFailedPackagesByDisplayNameAndTheEngineErrors()
        {
            // The engine puts the bundle data beside the UI assembly; the UI reads it at start.
            var dataFile = Path.Combine(Path.GetDirectoryName(typeof(MainViewModel).Assembly.Location), "BootstrapperApplicationData.xml");
            // Only AccountsCurrentBuild gets a display name, so Runtime is expected to appear in
            // the message under its id.
            File.WriteAllText(dataFile,
                "<BootstrapperApplicationData xmlns=\"http://schemas.microsoft.com/wix/2010/BootstrapperApplicationData\">" +
                "<WixPackageProperties Package=\"AccountsCurrentBuild\" DisplayName=\"Accounts\" />" +
                "<WixPackageProperties Package=\"Runtime\" />" +
                "</BootstrapperApplicationData>");
            Session s;
            try
            {
                s = Session.Start(LaunchAction.Install, Display.Full);
            }
            finally
            {
                // Deleted in finally even if Start throws, so the file does not reach later tests.
                File.Delete(dataFile);
            }

            s.Events.OnExecutePackageComplete("AccountsCurrentBuild", unchecked((int)0x80070643), ApplyRestart.None, 0);
            // A zero status is not listed; the expected message names only the two failed
            // packages.
            s.Events.OnExecutePackageComplete("Prerequisites", 0, ApplyRestart.None, 0);
            s.Events.OnExecutePackageComplete("Runtime", 1618, ApplyRestart.None, 0);
            s.Events.OnError(ErrorType.WindowsInstaller, "AccountsCurrentBuild", 1603, "Fatal error during installation.", 0, 0, new string[0], 0);
            s.Events.OnApplyComplete(unchecked((int)0x80070643), ApplyRestart.None);

            var page = Assert.IsType<InstallFailedViewModel>(s.Main.ViewModel);
            // One line per failed package, a blank gap, then each engine error as "Error code:
            // message".
            Assert.Equal(
                "Package Accounts returned code 1603 (ERROR_INSTALL_FAILURE)\r\n" +
                "Package Runtime returned code 1618 (ERROR_INSTALL_ALREADY_RUNNING)\r\n" +
                "\r\n\r\n" +
                "Error 1603: Fatal error during installation.\r\n\n", page.ErrorMessageString);
            Assert.Equal(unchecked((int)0x80070643), s.Bootstrapper.ExitCode);
        }

        /// <summary>
        /// Only the low 16 bits of a package's status are the msiexec code; codes without a name get
        /// no suffix.
        /// </summary>
        [Theory]
        [InlineData(unchecked((int)0x80070643), "returned code 1603 (ERROR_INSTALL_FAILURE)\r\n")]
        [InlineData(1602, "returned code 1602 (ERROR_INSTALL_USEREXIT)\r\n")]
        [InlineData(3010, "returned code 3010 (ERROR_SUCCESS_REBOOT_REQUIRED)\r\n")]
        [InlineData(unchecked((int)0x80004005), "returned code 16389\r\n")]
        public void FailurePageNamesTheMsiExitCode(int status, string expected)
        {
            var model = NewModel();
            // Only the low 16 bits are read: 0x80070643 gives 0x0643, that is 1603, named
            // ERROR_INSTALL_FAILURE; 0x80004005 gives 0x4005, that is 16389, which has no name and
            // so no suffix.
            model.PackageResultCollection.Add(new ExecutePackageCompleteEventArgs("Pkg", status, ApplyRestart.None, 0));

            var page = new InstallFailedViewModel();
            page.OnLoad(model);

            Assert.StartsWith("Package Pkg " + expected, page.ErrorMessageString);
        }

        /// <summary>
        /// The help link names the error's own topic only when exactly one error was reported and
        /// that code has a topic.
        /// </summary>
        [Theory]
        [InlineData(new[] { 1925 }, "error1925")]
        [InlineData(new[] { 1925, 1603 }, null)]
        [InlineData(new[] { 1234 }, null)]
        public void HelpLinkFollowsASingleKnownError(int[] codes, string topic)
        {
            var model = NewModel();
            foreach (var code in codes)
            {
                model.ErrorCollection.Add(new ErrorEventArgs(ErrorType.WindowsInstaller, "Pkg", code, "failed", 0, new string[0], 0));
            }

            var page = new InstallFailedViewModel();
            page.OnLoad(model);

            // errorHyperlink is private, so it is read by reflection.
            var link = typeof(InstallFailedViewModel).GetField("errorHyperlink", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(page);
            // With no topic the default failure link is expected; otherwise the link stored under
            // that topic, such as error1925.
            Assert.Equal(topic == null ? Resources.Resource1.default_failed_link : Resources.ErrorHyperlinks.ResourceManager.GetString(topic), link);
        }

        /// <summary>
        /// Fills the three collections the failure page reads, so OnLoad finds empty lists and not
        /// nulls.
        /// </summary>
        private static Model.Model NewModel()
        {
            return new Model.Model
            {
                IDToDisplayNameMap = new Dictionary<string, string>(),
                ErrorCollection = new List<ErrorEventArgs>(),
                PackageResultCollection = new List<ExecutePackageCompleteEventArgs>()
            };
        }
    }
}
