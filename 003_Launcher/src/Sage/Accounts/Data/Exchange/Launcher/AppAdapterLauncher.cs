namespace Sage.Accounts.Data.Exchange.Launcher
{
    using System;
    using System.Linq;
    using Sage.Data.Exchange.Engine;
    using Sage.Data.Exchange.Model;

    /// <summary>
    /// App Adapter Launcher used in developers testing tools
    /// </summary>
    public class AppAdapterLauncher
    {
        private readonly string _appAdapter;

        /// <summary>
        /// Property for AppAdapter
        /// </summary>
        protected string AppAdapter { get { return _appAdapter; } }

        /// <summary>
        /// The default constructor
        /// </summary>
        public AppAdapterLauncher()
        {
            // Defaults to the adapter for Constants.MajorVersion, so 25 gives
            // "Sage.Accounts.Data.Exchange.Adapter.AppAdapter.V25".
            _appAdapter = Adapters.DataExchangeAdapter;
        }

        /// <summary>
        /// The constructor with a Version number to use
        /// </summary>
        /// <param name="version">The Version number</param>
        public AppAdapterLauncher(int version)
        {
            _appAdapter = Adapters.GetDataExchangeAdapter(version);
        }

        /// <summary>
        /// Method to initialize Launcher. 
        /// </summary>
        public
        void Initialise()
        {
            EngineLauncher.Initialise();
        }

        /// <summary>
        /// Method to set AppAdapterConfig
        /// </summary>
        /// <param name="config">The config set</param>
        public
        void SetAppAdapterConfig(Sage.Accounts.Data.Exchange.Adapter.Config config)
        {
            EngineLauncher.SetAppAdapterConfig<Sage.Accounts.Data.Exchange.Adapter.Config>(_appAdapter, config);
        }

        /// <summary>
        /// Method to return the AppAdapterConfig
        /// </summary>
        /// <returns>The AppAdapterConfig</returns>
        public
        Sage.Accounts.Data.Exchange.Adapter.Config GetAppAdapterConfig()
        {
            return EngineLauncher.GetAppAdapterConfig<Sage.Accounts.Data.Exchange.Adapter.Config>(_appAdapter);
        }

        /// <summary>
        /// Method to get the JobStatus state
        /// </summary>
        /// <param name="datasetId">The datasetId</param>
        /// <param name="jobType">The job type</param>
        /// <returns>The state</returns>
        public Sage.Data.Exchange.Model.PersistentScheduledTaskState GetJobStatusState(string datasetId, AdapterJobType jobType)
        {
            // The state can hold several statuses; only the last one matching both job type and
            // dataset is used.
            var jobStatus = EngineLauncher.GetState(_appAdapter, datasetId).JobStatuses.LastOrDefault(x => x.JobType == jobType && x.Dataset == datasetId);
            // Null when no job of this type has been recorded for the dataset.
            return jobStatus == null ? null : jobStatus.JobState;
        }
    }
}
