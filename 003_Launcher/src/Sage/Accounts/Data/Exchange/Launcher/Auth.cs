using System;
using Sage.Core.Common.Client.Security.OAuth;
using Sage.Core.Microsoft.Graph.Client;
using Sage.Core.Common.Security;

namespace Sage.Accounts.Data.Exchange.Launcher
{
    /// <summary>
    /// Class used for authorization
    /// </summary>
    public class Auth
    {
        /// <summary>
        /// Method used to start auth and get a result
        /// </summary>
        /// <returns></returns>
        public Result GetAuthResult()
        {
            var authHelper = new AuthenticationHelper(GraphConfig.GraphApiUri, GraphConfig.AzureAdUri, GraphConfig.ClientId, new Uri(GraphConfig.ClientIdRedirectUri));
            // Clears the cache first so GetTokenForUser has to sign the user in again rather than
            // reuse an earlier account's tokens.
            authHelper.ClearTokenCache();
            // Blocks the calling thread until sign-in completes; any failure surfaces wrapped in
            // an AggregateException.
            authHelper.GetTokenForUser(true).Wait();
            // TenantId and the token cache are read only after the wait, so they reflect the
            // account that just signed in.
            var authResult = new Result { TenantId = authHelper.TenantId, TokenCache = authHelper.GetTokenCache().convertToUnSecureString() };

            return authResult;
        }

        /// <summary>
        /// Auth result
        /// </summary>
        public class Result
        {
            public string TenantId { get; set; }
            public string TokenCache { get; set; }
        }
    }
}
