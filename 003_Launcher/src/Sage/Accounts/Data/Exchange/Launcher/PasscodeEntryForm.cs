namespace Sage.Accounts.Data.Exchange.Launcher
{
    using System.Linq;
    using System.Collections.Generic;
    using Sage.Core.Desktop.UI.Sdi;
    using Sage.Core.Common.Security;

    /// <summary>
    /// Dialog for Passcode entry from with the Data Exchange Host
    /// </summary>
    public class PasscodeEntryForm
    {
        /// <summary>
        /// Method for Showing the Passcode entry dialog
        /// </summary>
        /// <param name="appAdapterId"> The App Adapter Id</param>
        /// <param name="connectivityAdapterId">The Connectivity Adapter Id</param>
        /// <param name="datasetId">The Dataset Id</param>
        /// <param name="dataProvider">The data provider</param>
        /// <param name="supportedDomains">The list of supported Domains, we only want to prompt for Consents for these</param>
        /// <returns></returns>
        public static bool ShowDialog(string appAdapterId, string connectivityAdapterId, string datasetId, IDataProvider dataProvider, IEnumerable<string> supportedDomains)
        {
            // A null list is treated as empty, so no consent counts as supported.
            if (supportedDomains == null)
            {
                supportedDomains = Enumerable.Empty<string>();
            }

            var form = new Sage.Core.Desktop.UI.Sdi.PasscodeEntryForm(appAdapterId, connectivityAdapterId, datasetId, dataProvider)
            {
                IsMarqueeStyle = false,
                IsConsentSupported = consentDetails => supportedDomains.Contains(consentDetails?.Application?.Domain)
            };
            // Modal; returns only once the dialog closes.
            form.ShowDialog();
            
            if (form.CurrentException != null)
            {
                // An error caught inside the dialog is rethrown to the caller rather than read as
                // a plain false.
                throw form.CurrentException;
            }

            // True only when the dialog reached the state after passcode consent; cancelling or
            // closing early gives false.
            return form.CurrentState == Sage.Core.Desktop.UI.Sdi.PasscodeEntryForm.State.AfterPasscodeConsent;
        }
    }
}
