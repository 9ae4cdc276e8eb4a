/*
 * Asks the auto-update manager whether a newer build of the running assembly exists and, if so,
 * asks it to download and install that build. Both requests carry the same product id, the
 * assembly's file version as the current version, the assembly path as key file and the current
 * culture. The second request is sent only when the first returns an exit code ordered below
 * NoUpdatesFound.
 */
using Sage.Central.AutoUpdateManager;
using System;
using System.Diagnostics;
using System.Globalization;
using System.Reflection;

namespace LanreMex
{
    public class CheckEntityForAutoUpdate
    {
        public static bool AutoUpdatesToInstall()
        {
            var entityAssembly = Assembly.GetExecutingAssembly();
            FileVersionInfo entityFileVersionInfo = FileVersionInfo.GetVersionInfo(entityAssembly.Location);
            string productVersion = entityFileVersionInfo.FileVersion;
            string productId = $"Sage.{"UK"}.{"Accounts"}.MTDBridge";

            // Check if any updates are available, returns new version string if one is available
            IEntity autoUpdateEntity = new Entity();
            autoUpdateEntity.Command = Command.FindAvailableUpdates;
            autoUpdateEntity.ProductId = productId;
            autoUpdateEntity.Version = productVersion;
            autoUpdateEntity.KeyFile = entityAssembly.Location;
            autoUpdateEntity.Culture = CultureInfo.CurrentCulture.ToString();
            autoUpdateEntity.SerialNumber = "";  // we don't have this

            // The branch depends on enum ordering: any exit code less than NoUpdatesFound is taken
            // to mean updates are available.
            var autoUpdateExitCode = AutoUpdateManager.Instance.RunAutoUpdate(autoUpdateEntity);

            if (autoUpdateExitCode < ExitCode.NoUpdatesFound)
            {
                //
                // Dowload and install new version
                //
                autoUpdateEntity = new Entity();
                autoUpdateEntity.Command = Command.DownloadAndInstallUpdates;
                autoUpdateEntity.ProductId = productId;
                autoUpdateEntity.Version = productVersion;
                autoUpdateEntity.KeyFile = entityAssembly.Location;
                autoUpdateEntity.Culture = CultureInfo.CurrentCulture.ToString();
                autoUpdateEntity.SerialNumber = "";  // we don't have this
                AutoUpdateManager.Instance.RunAutoUpdate(autoUpdateEntity);

                // True is returned as soon as the install request has been sent; the exit code of
                // this second call is not examined.
                return true;
            }
            else
            {
                return false;
            }
        }
    }
}
