/*
 * Supplies Bank Feeds settings to a base authentication provider. Client ID, scope and template
 * come from application settings and fall back to built-in defaults when a key is missing or
 * empty. Tokens are stored under the user's application-data folder in a subfolder named by the
 * data path. Token retrieval and clearing are delegated to the base class.
 */
using System;
using System.Configuration;
using System.IO;

using Sage.BankFeeds.Client.OAuth;

namespace Sage.BankFeeds
{
    public class BankFeedsAuthenticationProvider : AuthLib.BaseAuthenticationProvider, ITokenProvider
    {
        private string _dataPath;

        /// <summary>
        /// Fallbacks used only when the matching setting is absent or empty.
        /// </summary>
        private static readonly string _defaultClientID = "YOUR_CLIENT_ID";
        private static readonly string _defaultScope = "tb1zganh();";
        private static readonly string _defaultTemplate = "BankFeeds2016";

        public BankFeedsAuthenticationProvider(string dataPath)
            : base()
        {
            _dataPath = dataPath;
        }

        public virtual void Cleanup( )
        {
            base.Clear();
        }

        /// <summary>
        /// Returns whatever base.Authorise yields; IsRegistered treats a null or empty result as
        /// not registered.
        /// </summary>
        public virtual string GetAuthorisationToken()
        {
            return base.Authorise();
        }

        /// <summary>
        /// Each check runs a full Authorise call rather than reading a cached flag.
        /// </summary>
        public virtual bool IsRegistered()
        {
            return !string.IsNullOrEmpty(GetAuthorisationToken());
        }

        protected override string ClientID
        {
            get
            {
                string id = ConfigurationManager.AppSettings["SSOClientIdBankFeeds"];
                return string.IsNullOrEmpty(id) ? _defaultClientID : id;
            }
        }

        protected override string Scope
        {
            get
            {
                string scope = ConfigurationManager.AppSettings["SSOScopeBankFeeds"];
                return string.IsNullOrEmpty(scope) ? _defaultScope : scope;
            }
        }
        protected override string Template
        {
            get
            {
                string template = ConfigurationManager.AppSettings["BankFeedsTemplate"];
                return string.IsNullOrEmpty(template) ? _defaultTemplate : template;
            }
        }

        /// <summary>
        /// The data path is used as the storage partition, so each data set keeps its own sign-in.
        /// </summary>
        protected override string StoragePartition
        {
            get { return _dataPath; }
        }


        protected override string SageIDStorage
        {
            get
            {
                // Places the store at
                // ApplicationData\ExampleVendor\SSB\Accounts\BankFeeds\<dataPath>. A rooted
                // dataPath would replace the preceding parts, as Path.Combine does.
                return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData),
                                    @"ExampleVendor\SSB\Accounts\BankFeeds", _dataPath);
            }
        }
    }
}
