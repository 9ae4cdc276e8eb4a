namespace Sage.Accounts.Data.Exchange.Launcher
{
    using System;
    using System.Collections.Generic;
    using Sage.Data.Exchange.Engine;
    using Sage.Data.Exchange.Model;
    using Sage.Core.Microsoft.Graph.Entities;
    using Sage.Core.Common.Security;

    /// <summary>
    /// Office Adapter Launcher used in developers testing tools
    /// </summary>
    public class OfficeAdapterLauncher : AppAdapterLauncher
    {
        /// <summary>
        /// The Connectivity Adapter
        /// </summary>
        private readonly string _connectivityAdapter = Adapters.GraphExcelAdapter;

        /// <summary>
        /// Property for Connectivity Adapter
        /// </summary>
        protected string ConnectivityAdapter { get { return _connectivityAdapter; } }

        /// <summary>
        /// Method to set ConnectivityAdapterConfig
        /// </summary>
        /// <param name="config">The config set</param>
        public void SetConnectivityAdapterConfig(Sage.Core.Microsoft.Graph.Entities.Config config)
        {
            EngineLauncher.SetConnectivityAdapterConfig(ConnectivityAdapter, config);
        }

        /// <summary>
        /// Method to return the ConnectivityAdapterConfig
        /// </summary>
        /// <returns>The ConnectivityAdapterConfig</returns>
        public Sage.Core.Microsoft.Graph.Entities.Config GetConnectivityAdapterConfig()
        {
            return EngineLauncher.GetConnectivityAdapterConfig<Sage.Core.Microsoft.Graph.Entities.Config>(ConnectivityAdapter);
        }

        /// <summary>
        /// Method to trigger a ResetSync use case
        /// </summary>
        /// <param name="datasetId">The datasetId</param>
        public void ResetSync(string datasetId)
        {
            EngineLauncher.ResetDataSync(AppAdapter, ConnectivityAdapter, datasetId);
        }

        /// <summary>
        /// Method to trigger a RunSync use case
        /// </summary>
        /// <param name="datasetId">The datasetId</param>
        public void RunSync(string datasetId)
        {
            EngineLauncher.RunDataSync(AppAdapter, ConnectivityAdapter, datasetId);
        }

        /// <summary>
        /// Method to trigger a ListBackup use case
        /// </summary>
        /// <param name="datasetId">The datasetId</param>
        /// <returns>list of the backups for the dataset</returns>
        public IList<BackupStatus> ListBackup(string datasetId)
        {
            // Lists the backups the engine knows for this dataset through the Graph Excel adapter.
            return EngineLauncher.ListBackup(AppAdapter, ConnectivityAdapter, datasetId);
        }

        /// <summary>
        /// Method for Running a Backup
        /// </summary>
        /// <param name="datasetId">The datasetId</param>
        public void RunBackup(string datasetId)
        {
            EngineLauncher.RunBackup(AppAdapter, ConnectivityAdapter, datasetId);
        }

        /// <summary>
        /// Method for Getting a backup
        /// </summary>
        /// <param name="datasetId">The datasetId</param>
        /// <param name="backupDate">The backup Date we want to retrieve</param>
        public string GetBackup(string datasetId, DateTime backupDate)
        {
            // backupDate selects which backup to return; the string comes back from the engine as
            // is.
            return EngineLauncher.GetBackup(AppAdapter, ConnectivityAdapter, datasetId, backupDate);
        }

        /// <summary>
        /// Method for link an App and Azure via Graph API
        /// </summary>
        /// <param name="datasetId">Thedataset id that need to be linked</param>
        public void LinkDataset(string datasetId)
        {
            EngineLauncher.LinkDataset(AppAdapter, ConnectivityAdapter, datasetId);
        }

        /// <summary>
        /// Method for adding files to queue
        /// </summary>
        /// <param name="datasetId">The dataset Id</param>
        /// <param name="fileUploadItems">The list of files to upload</param>
        public void AddFilesToQueue(string datasetId, IEnumerable<FileUploadItem> fileUploadItems)
        {
            // Only the app adapter is passed here; the connectivity adapter plays no part in
            // queuing files.
            EngineLauncher.SetFileItems(AppAdapter, datasetId, fileUploadItems);
        }
    }
}
