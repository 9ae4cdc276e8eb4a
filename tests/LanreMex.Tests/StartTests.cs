/*
 * Runs the program's non-public Main through reflection and checks what a start shows and leaves
 * behind. Each start goes through Do with no answers queued, so every modal dialog is recorded in
 * Shown and closed with Cancel. The theory compares a start with and without saved credentials;
 * the fact puts version 99.0 in the update feed and expects an install record and no dialog.
 */
using System.IO;
using System.Reflection;
using LanreMex.Licensing;
using Xunit;

namespace LanreMex.Tests
{
    /// <summary>
    /// The program's start, run as the program runs it. The certificates for the licensing service
    /// are not in the repository, so the check always refuses and the start ends with its message.
    /// </summary>
    public class StartTests : WindowTestBase
    {
        private static readonly System.Type Program = typeof(MainForm).Assembly.GetType("LanreMex.Program");

        private void Start() => Do(() => Program.GetMethod("Main", BindingFlags.NonPublic | BindingFlags.Static).Invoke(null, null));

        [Theory]
        [InlineData(false, "Your Sage MTD Submissions Module is not yet licensed.")]
        [InlineData(true, "Your licensing client is not correctly configured to access the licensing service.")]
        public void Start_ShowsTheLicenceRefusal_AndEnds(bool withCredentials, string message)
        {
            if (withCredentials)
            {
                // The path comes from the program's own static property, so the credentials land
                // exactly where Main looks for them.
                var file = (string)Program.GetProperty("CredentialsFile", BindingFlags.NonPublic | BindingFlags.Static).GetValue(null);
                Directory.CreateDirectory(Path.GetDirectoryName(file));
                LicenceFile.WriteCredentialsToFile(new LicenceCredentials { AccountNumber = "ACC-42", SerialNumber = "SN-0001" }, file);
            }

            Start();

            // Comparing with a one-element array means exactly one dialog appeared.
            Assert.Equal(new[] { message }, Shown);
        }

        [Fact]
        public void Start_WithAnUpdateToInstall_StartsTheInstall_AndEnds()
        {
            Directory.CreateDirectory(Path.Combine(AutoUpdateFolder, "feed"));
            File.WriteAllText(Path.Combine(AutoUpdateFolder, "feed", "Sage.UK.Accounts.MTDBridge.txt"), "99.0");

            Start();

            Assert.Empty(Shown);
            Assert.StartsWith("Sage.UK.Accounts.MTDBridge|", File.ReadAllText(Path.Combine(AutoUpdateFolder, "installs.txt")));
        }
    }
}
