// Stand-in for the core Graph and OAuth libraries (outside code that can't be had here). No
// network: sign-in is "plain": the current user of this machine signs in to a local tenant (its
// id made from the authority and the user's domain) and gets a locally issued token, kept in an
// in-memory token cache shared by the process, as the real helper's default cache is.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security;
using System.Security.Cryptography;
using System.Text;
using System.Threading.Tasks;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using Sage.Core.Common.Security;

namespace Sage.Core.Microsoft.Graph.Entities
{
    /// <summary>The Graph Excel connectivity adapter's settings.</summary>
    public class Config
    {
        public string TenantId { get; set; }
        public string TokenCache { get; set; }
        public string WorkbookFolder { get; set; }
    }

    /// <summary>A file to upload on the next sync.</summary>
    public class FileUploadItem
    {
        public string FilePath { get; set; }
        public string FileName { get; set; }
    }
}

namespace Sage.Core.Microsoft.Graph.Client
{
    public static class GraphConfig
    {
        public static string GraphApiUri { get { return "https://graph.microsoft.com"; } }
        public static string AzureAdUri { get { return "https://login.microsoftonline.com/common"; } }
        public static string ClientId { get { return "7a1d5c52-0000-4000-8000-000000000000"; } }
        public static string ClientIdRedirectUri { get { return "urn:ietf:wg:oauth:2.0:oob"; } }
    }
}

namespace Sage.Core.Common.Client.Security.OAuth
{
    public class AuthenticationHelper
    {
        private static readonly Dictionary<string, string> SharedCache = new Dictionary<string, string>();
        private readonly string _resource;
        private readonly string _authority;
        private readonly string _clientId;
        private readonly Uri _redirectUri;

        public AuthenticationHelper(string resource, string authority, string clientId, Uri redirectUri)
        {
            _resource = resource;
            _authority = authority;
            _clientId = clientId;
            _redirectUri = redirectUri;
        }

        public string TenantId { get; private set; }

        private string CacheKey { get { return _authority + "|" + _resource + "|" + _clientId; } }

        public void ClearTokenCache()
        {
            lock (SharedCache)
            {
                SharedCache.Clear();
            }
        }

        /// <summary>Gives the user's access token: from the cache, else (when interactive) by signing in.</summary>
        public Task<string> GetTokenForUser(bool interactive)
        {
            return Task.Run(() =>
            {
                lock (SharedCache)
                {
                    string token;
                    if (!SharedCache.TryGetValue(CacheKey, out token))
                    {
                        if (!interactive)
                        {
                            throw new InvalidOperationException("No token in the cache; the user must sign in.");
                        }
                        token = SignIn();
                        SharedCache[CacheKey] = token;
                    }
                    TenantId = (string)JObject.Parse(Encoding.UTF8.GetString(Convert.FromBase64String(token)))["tid"];
                    return token;
                }
            });
        }

        private string SignIn()
        {
            var authority = new Uri(_authority);
            var tenantName = authority.AbsolutePath.Trim('/');
            if (tenantName.Length == 0 || tenantName == "common" || tenantName == "organizations")
            {
                tenantName = Environment.UserDomainName;
            }
            byte[] hash;
            using (var md5 = MD5.Create())
            {
                hash = md5.ComputeHash(Encoding.UTF8.GetBytes(authority.Host + "/" + tenantName.ToLowerInvariant()));
            }
            var now = DateTimeOffset.UtcNow.ToUnixTimeSeconds();
            var claims = new JObject
            {
                ["aud"] = _resource,
                ["appid"] = _clientId,
                ["tid"] = new Guid(hash).ToString(),
                ["upn"] = Environment.UserName + "@" + tenantName,
                ["redirect_uri"] = _redirectUri.ToString(),
                ["iat"] = now,
                ["exp"] = now + 3600
            };
            return Convert.ToBase64String(Encoding.UTF8.GetBytes(claims.ToString(Formatting.None)));
        }

        /// <summary>The serialised token cache.</summary>
        public SecureString GetTokenCache()
        {
            lock (SharedCache)
            {
                var items = SharedCache.Select(x => new JObject { ["key"] = x.Key, ["token"] = x.Value });
                return new JArray(items).ToString(Formatting.None).ToSecureString();
            }
        }
    }
}
