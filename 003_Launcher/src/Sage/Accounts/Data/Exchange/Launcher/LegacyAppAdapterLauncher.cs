namespace Sage.Accounts.Data.Exchange.Launcher
{
    using System;
    using Sage.Data.Exchange.Engine;
    using Sage.Data.Exchange.Model;

    /// <summary>
    /// Legacy App Adapter Launcher used in developers testing tools
    /// </summary>
    public class LegacyAppAdapterLauncher
    {
        private readonly string _appAdapter;


        /// <summary>
        /// The constructor with a Version number to use
        /// </summary>
        /// <param name="version">The Version number</param>
        public LegacyAppAdapterLauncher(int version)
        {
            // Version 23 maps to the unversioned office adapter identifier.
            _appAdapter = Adapters.GetLegacyOfficeAdapter(version);
        }


        /// <summary>
        /// Method to set AppAdapterConfig
        /// </summary>
        /// <param name="config">The config set</param>
        public
        void SetAppAdapterConfig(Sage.Accounts.Data.Exchange.Adapter.Legacy.LegacyConfig config)
        {
            EngineLauncher.SetAppAdapterConfig<Sage.Accounts.Data.Exchange.Adapter.Legacy.LegacyConfig>(_appAdapter, config);
        }

        /// <summary>
        /// Method to return the AppAdapterConfig
        /// </summary>
        /// <returns>The AppAdapterConfig</returns>
        public
        Sage.Accounts.Data.Exchange.Adapter.Legacy.LegacyConfig GetAppAdapterConfig()
        {
            return EngineLauncher.GetAppAdapterConfig<Sage.Accounts.Data.Exchange.Adapter.Legacy.LegacyConfig>(_appAdapter);
        }

    }
}
