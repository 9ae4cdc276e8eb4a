using System;
using System.Net;
using System.Runtime.InteropServices;

namespace QuaviTia.CYDEVIA.SLS.Infrastructure
{
    /*
      * Network related methods used for estimating when online mode is possible 
      */
    internal static class NetworkDataInfo
    {
        // A setting may point the check at another address.
        private static string URL_GOOGLE { get { return Environment.GetEnvironmentVariable("SLS_CONNECTIVITY_CHECK_URL") ?? "http://www.google.com"; } }

        [DllImport("wininet.dll", CharSet = CharSet.Auto)]
        private extern static bool InternetGetConnectedState(
             ref InternetConnectionState_e lpdwFlags,
            int dwReserved);

        /// <summary>
        /// WinINet's answer; without WinINet (not Windows) the state is taken as connected with no
        /// flags, leaving the decision to the HTTP request.
        /// </summary>
        private static bool GetConnectedState(ref InternetConnectionState_e flags)
        {
            try
            {
                return InternetGetConnectedState(ref flags, 0);
            }
            catch (DllNotFoundException)
            {
                return true;
            }
        }

        [Flags]
        private enum InternetConnectionState_e : int
        {
            INTERNET_CONNECTION_MODEM = 0x1,
            INTERNET_CONNECTION_LAN = 0x2,
            INTERNET_CONNECTION_PROXY = 0x4,
            INTERNET_RAS_INSTALLED = 0x10,
            INTERNET_CONNECTION_OFFLINE = 0x20,
            INTERNET_CONNECTION_CONFIGURED = 0x40
        }

        /// <summary>
        /// Returns true only when WinINet reports a connection and an HTTP request to an external
        /// site succeeds within 3 seconds; any exception, including a proxy or timeout failure,
        /// gives false.
        /// </summary>
        public static bool CheckInternetConnection()
        {
            InternetConnectionState_e flags = default(InternetConnectionState_e);
            // The flags are not inspected here; only the return value matters.
            bool authenticated = GetConnectedState(ref flags);

            if (authenticated)
            {
                try
                {
                    HttpWebRequest webRequest = (HttpWebRequest)WebRequest.Create(URL_GOOGLE); // use external URL rather localhost.

                    // A timeout of 3000 ms keeps the check from blocking when the network is up
                    // but the route is down.
                    webRequest.Timeout = 3000;

                    // If a proxy is required, use the system proxy so we can access out of company build servers
                    var proxy = WebRequest.GetSystemWebProxy();
                    proxy.Credentials = CredentialCache.DefaultCredentials;
                    webRequest.Proxy = proxy;

                    webRequest.PreAuthenticate = true;


                    using (webRequest.GetResponse())
                    {
                    }
                }
                catch (Exception)
                {
                    authenticated = false;
                }
            }

            return authenticated;
        }

        /// <summary>
        /// Returns "N/A" unless WinINet reports a proxy connection; in that case it returns the
        /// system proxy chosen for the external URL, which is the URL itself when that URL bypasses
        /// the proxy.
        /// </summary>
        public static string GetProxyAddress()
        {
            string proxyAddress = "N/A";
            InternetConnectionState_e flags = default(InternetConnectionState_e);

            GetConnectedState(ref flags);
            if ((flags & InternetConnectionState_e.INTERNET_CONNECTION_PROXY) == InternetConnectionState_e.INTERNET_CONNECTION_PROXY)
            {
                var proxy = WebRequest.GetSystemWebProxy();
                Uri uriSoftwareSolutionsPartner = new Uri(URL_GOOGLE);
                Uri proxyURI = proxy.GetProxy(uriSoftwareSolutionsPartner);
                proxyAddress = proxyURI.AbsoluteUri;
            }

            return proxyAddress;
        }



    }
}
