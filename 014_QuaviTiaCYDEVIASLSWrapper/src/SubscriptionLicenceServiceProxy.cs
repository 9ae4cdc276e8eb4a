using System;
using System.Net;

namespace QuaviTia.CYDEVIA.SLS.Wrapper
{
    /****
     * ===============================================================
     * Global class for performing operation against the Subscription Webservice 
     * Performs
     *      -enforcement of a keep-alive value in the web request
     * ===============================================================
     */
    class SubscriptionLicenceServiceProxy : QuaviTia.SubscriptionLicenceService.LicenceServiceSoap12, ISubscriptionLicenceServiceProxy
    {
        /// <summary>
        /// enforces the request not to use keepAlive so tcp connections are not kept in wait state for reuse 
        /// </summary>
        /// <param name="uri"></param>
        /// <returns></returns>
        protected override WebRequest GetWebRequest(Uri uri)
        {
            // The explicit cast throws InvalidCastException unless the base call returns an
            // HttpWebRequest, so the service URL must be http or https.
            HttpWebRequest webrequest = (HttpWebRequest)base.GetWebRequest(uri);
            // Every SOAP call on this proxy builds its request here, so each one sends Connection:
            // close.
            webrequest.KeepAlive = false; //<- enforce tcp connection is closed asap
            return webrequest;
        }
	}
}
