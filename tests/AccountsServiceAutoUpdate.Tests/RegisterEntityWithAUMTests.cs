/*
 * Loads the AccountsServiceAutoUpdate assembly by reflection and calls the non-public static Main
 * of RegisterEntityWithAUM with /i or /x and an install folder. Each test instance points
 * AUTOUPDATE_DIR at its own new temp folder, and Registrations reads registrations.txt from there,
 * so the tests can check that two installs leave one line, that /x removes it, and that a bad call
 * leaves the file empty.
 */
using System;
using System.IO;
using System.Reflection;
using Xunit;

namespace AccountsServiceAutoUpdate.Tests
{
    public class RegisterEntityWithAUMTests : IDisposable
    {
        private readonly string _aumDir = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString());
        /// <summary>
        /// The folder name holds a space, so the registered path carries a space too.
        /// </summary>
        private readonly string _installDir = Path.Combine(Path.GetTempPath(), "install dir");

        public RegisterEntityWithAUMTests()
        {
            Environment.SetEnvironmentVariable("AUTOUPDATE_DIR", _aumDir);
        }

        public void Dispose()
        {
            Environment.SetEnvironmentVariable("AUTOUPDATE_DIR", null);
            Directory.Delete(_aumDir, true);
        }

        private static void Run(params string[] args)
        {
            Type program = Assembly.Load("AccountsServiceAutoUpdate").GetType("AccountsServiceAutoUpdate.RegisterEntityWithAUM");
            // Main is found as a non-public static method; args is wrapped in an object[] so
            // Invoke passes the whole string array as its one parameter.
            program.GetMethod("Main", BindingFlags.NonPublic | BindingFlags.Static).Invoke(null, new object[] { args });
        }

        private string[] Registrations()
        {
            string file = Path.Combine(_aumDir, "registrations.txt");
            // A missing file counts as no registrations, so asserting empty passes whether Main
            // never wrote the file or emptied it.
            return File.Exists(file) ? File.ReadAllLines(file) : new string[0];
        }

        [Fact]
        public void InstallRegistersOnceAndUninstallRemoves()
        {
            Run("/i", _installDir);
            Run("/i", _installDir);

            string line = Assert.Single(Registrations());
            // StartsWith lets the line carry further fields after the version.
            Assert.StartsWith("QuaviTia.SBD.Accounts.DataService|" + Path.Combine(_installDir, "sg50svc_v25.exe") + "|25.00.00.00", line);

            Run("/x", _installDir);
            Assert.Empty(Registrations());
        }

        [Fact]
        public void UninstallWhenNotRegisteredAndTooFewArgumentsChangeNothing()
        {
            Run("/x", _installDir);
            Run("/i");
            Assert.Empty(Registrations());
        }
    }
}
