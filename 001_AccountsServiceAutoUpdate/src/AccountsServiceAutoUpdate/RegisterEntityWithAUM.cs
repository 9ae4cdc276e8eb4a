/*
 * Registers or unregisters the data service for periodic automatic updates through the auto-update
 * manager singleton, driven by two command-line arguments. The entity is built from the install
 * directory, with the versioned service executable as its key file. The current registration is
 * checked first, so registering an already registered entity, or unregistering an absent one, does
 * nothing.
 */
using System;
using System.Diagnostics;
using System.Diagnostics.CodeAnalysis;
using System.Globalization;
using System.IO;
using Sage.Central.AutoUpdateManager;

namespace AccountsServiceAutoUpdate
{
    internal class RegisterEntityWithAUM
    {
        private static void Main(string[] args)
        {
            if (args.Length < 2)
            {
                Console.WriteLine("Usage: /[i][x] INSTALLDIR");
                Console.WriteLine("Usage: /i Register, /x Unregister");
                return;
            }

            // Any first argument other than "/i", including "/x", means unregister.
            bool doRegister = args[0] == "/i";
            string baseDir = args[1];

            // Trailing characters that Path rejects are stripped before GetFullPath, which
            // resolves a relative directory against the working directory.
            baseDir = baseDir.TrimEnd(Path.GetInvalidPathChars());
            baseDir = Path.GetFullPath(baseDir);

            // With MajorVersionString "25" this gives INSTALLDIR\sg50svc_v25.exe.
            string keyFile = Path.Combine(baseDir, "sg50svc_v" + Constants.MajorVersionString + ".exe");
            string version = "25.00.00.00";

            IEntity entity = new Entity();
            entity.Command = Command.RunAndHide;
            entity.ProductId = "QuaviTia.SBD.Accounts.DataService";
            entity.Version = version;
            entity.KeyFile = keyFile;
            entity.Culture = CultureInfo.CurrentCulture.ToString();
            entity.SerialNumber = "";

            // Auto update every 2.5 days
            entity.AutoUpdatePeriod = new TimeSpan(2, 12, 0, 0);

            bool registered = AutoUpdateManager.Instance.IsRegisteredForAutoUpdates(entity);
            if (!registered)
            {
                if (doRegister)
                {
                    Debug.Print(@"Registering with AUM");
                    AutoUpdateManager.Instance.RegisterForAutoUpdates(entity);
                }
            }
            else
            {
                if (!doRegister)
                {
                    Debug.Print(@"Unregistering with AUM");
                    AutoUpdateManager.Instance.UnregisterForAutoUpdates(entity);
                }
            }
        }
    }
}
