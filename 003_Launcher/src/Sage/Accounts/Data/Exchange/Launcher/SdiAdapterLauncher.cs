namespace Sage.Accounts.Data.Exchange.Launcher
{
    using System;
    using System.Collections;
    using System.Collections.Generic;
    using System.Linq;
    using Sage.Data.Exchange.Engine;
    using Sage.Data.Exchange.Model;
    using Sage.Core.Common.Security;


    /// <summary>
    /// Sdi Adapter Launcher used in developers testing tools
    /// </summary>
    public class SdiAdapterLauncher : AppAdapterLauncher
    {
        /// <summary>
        /// The Connectivity Adapter
        /// </summary>
        private readonly string _connectivityAdapter = Adapters.SdiAdapter;

        /// <summary>
        /// Property for Connectivity Adapter
        /// </summary>
        protected string ConnectivityAdapter { get { return _connectivityAdapter; } }

        /// <summary>
        /// Method to Submit the Passcode to Complete the Consent
        /// </summary>
        /// <param name="datasetId">The Dataset Id</param>
        /// <param name="passcode">The passcode</param>
        /// <returns>The user data</returns>
        public IConsentDetails SubmitPasscode(string datasetId, string passcode)
        {
            return EngineLauncher.SubmitPasscode(AppAdapter, ConnectivityAdapter, datasetId, passcode);
        }

        /// <summary>
        /// Method to Approve the Consent from the User Portal
        /// </summary>
        /// <param name="datasetId">The Dataset Id</param>
        /// <param name="passcode">The passcode (returned from the portal via the browser)</param>
        /// <returns>The user data approved</returns>
        public IIntegrationDetails ApproveConsent(string datasetId, string passcode)
        {
            return EngineLauncher.ApproveConsent(AppAdapter, ConnectivityAdapter, datasetId, passcode);
        }

        /// <summary>
        /// Method to Revoke/Decline the Consent from the User Portal
        /// </summary>
        /// <param name="datasetId">The Dataset Id</param>
        /// <param name="passcode">The passcode (returned from the portal via the browser)</param>
        public void RevokeConsent(string datasetId, string passcode)
        {
            EngineLauncher.RevokeConsent(AppAdapter, ConnectivityAdapter, datasetId, passcode);
        }

        /// <summary>
        /// Method for getting the user integrations
        /// </summary>
        /// <param name="datasetId">The Dataset Id</param>
        /// <returns>The list of user data returned from the portal</returns>
        public IEnumerable<IIntegrationDetails> GetIntegrations(string datasetId)
        {
            return EngineLauncher.GetIntegrations(AppAdapter, ConnectivityAdapter, datasetId);
        }

        /// <summary>
        /// Method to trigger a ResetSync use case
        /// </summary>
        /// <param name="datasetId">The datasetId</param>
        [Obsolete("ResetSync without requiredTags deprecated, please use ResetSync with requiredTags instead.")]
        public void ResetSync(string datasetId)
        {
            // Keeps the old behaviour by syncing with the single fixed tag "comp-nominalv1".
            LaunchEngineForDataSync(datasetId, EngineOperation.ResetDataSync, "comp-nominalv1");
        }

        /// <summary>
        /// Method to trigger a ResetSync use case
        /// </summary>
        /// <param name="datasetId">The datasetId</param>
        /// <param name="requiredTags">The required tags</param>
        public void ResetSync(string datasetId, string requiredTags)
        {
            LaunchEngineForDataSync(datasetId, EngineOperation.ResetDataSync, requiredTags);
        }

        /// <summary>
        /// Method to trigger a RunSync use case
        /// </summary>
        /// <param name="datasetId">The datasetId</param>
        [Obsolete("RunSync without requiredTags deprecated, please use RunSync with requiredTags instead.")]
        public void RunSync(string datasetId)
        {
            // Same fixed tag as the obsolete ResetSync overload.
            LaunchEngineForDataSync(datasetId, EngineOperation.RunDataSync, "comp-nominalv1");
        }

        /// <summary>
        /// Method to trigger a RunSync use case
        /// </summary>
        /// <param name="datasetId">The datasetId</param>
        /// <param name="requiredTags">The required tags</param>
        public void RunSync(string datasetId, string requiredTags)
        {
            LaunchEngineForDataSync(datasetId, EngineOperation.RunDataSync, requiredTags);
        }

        /// <summary>
        /// Runs one data sync for the dataset, limited to the given tag, through the SDI
        /// connectivity adapter.
        /// </summary>
        private void LaunchEngineForDataSync(string datasetId, EngineOperation operation, string requiredTags)
        {
            var engine = new EngineLauncher(EngineType.DataSync, operation, AppAdapter)
            {
                Arguments =
                {
                    Dataset = datasetId,
                    ConnectivityAdapter = ConnectivityAdapter,
                    RequiredTags = {requiredTags}
                }
            };

            // The true argument is passed on to the engine's Launch; its effect comes from
            // EngineLauncher.
            engine.Launch(true);
        }

        /// <summary>
        /// Method to trigger a RunSync use case for all domains in a dataset
        /// </summary>
        /// <param name="datasetId">The datasetId</param>
        public void RunSyncAllDomainsForDataset(string datasetId)
        {
            var subs = EngineLauncher.GetIntegrations(AppAdapter, ConnectivityAdapter, datasetId);

            // A set so that several integrations sharing one domain start only one sync.
            var domains = new HashSet<string>();
            foreach (var sub in subs)
            {
                // Integrations with no "domain" entry are skipped.
                if (sub.Application.ContainsKey("domain")) {
                    // A value that is not a string is added as null, and a sync is then launched
                    // with a null tag.
                    domains.Add(sub.Application["domain"] as string);
                }
            }

            // Syncs run one after another, one per domain, each using the domain as its required
            // tag.
            foreach (var domain in domains)
            {
                this.LaunchEngineForDataSync(datasetId, EngineOperation.RunDataSync, domain);
            } 
        }
    }
}
