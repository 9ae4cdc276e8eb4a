using System;
using System.Collections.Generic;
using Microsoft.Tools.WindowsInstallerXml.Bootstrapper;

namespace InstallerUI.Model
{
    /// <summary>
    /// What the wizard runs: install, uninstall or repair.
    /// </summary>
    public enum InstallMode
    {
        INSTALL,
        UNINSTALL,
        REPAIR
    }

    /// <summary>
    /// What gets installed: the whole application, or only its data service.
    /// </summary>
    public enum InstallApplication
    {
        ACCOUNTS,
        DATASERVICE
    }

    /// <summary>
    /// The state shared by every page: MainViewModel fills it from the engine and hands it to each
    /// page's OnLoad.
    /// </summary>
    public class Model
    {
        public InstallMode Mode { get; set; }

        public InstallApplication Application { get; set; }

        public Version Version { get; set; }

        public bool EnableUpgrade { get; set; }

        public bool SuppressAUCheck { get; set; }

        public bool CurrentBuildInstalled { get; set; }

        public bool CurrentBuildInstalledDSOnly { get; set; }

        public bool UpdatingPreviousPackage { get; set; }

        public Version UpdatingFrom { get; set; }

        public int UpgradeVersion { get; set; }

        public string UpgradeFolder { get; set; }

        public string InstallFolder { get; set; }

        public string StartFolder { get; set; }

        public bool RestartRequired { get; set; }

        public Result FilesInUseResult { get; set; }

        public List<ErrorEventArgs> ErrorCollection { get; set; }

        public List<ExecutePackageCompleteEventArgs> PackageResultCollection { get; set; }

        public Dictionary<string, string> IDToDisplayNameMap { get; set; }

        /// <summary>
        /// The package's display name from the bundle data, or the package id itself when the
        /// bundle names none.
        /// </summary>
        public string GetDisplayNameFromPackageID(string packageId)
        {
            string displayName;
            return IDToDisplayNameMap.TryGetValue(packageId, out displayName) ? displayName : packageId;
        }

        /// <summary>
        /// True once an earlier major version has been found with the folder it lives in.
        /// </summary>
        public bool IsUpgrade()
        {
            return UpgradeVersion != 0 && !string.IsNullOrEmpty(UpgradeFolder);
        }
    }
}
