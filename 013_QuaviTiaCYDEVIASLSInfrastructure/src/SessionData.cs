using System.Collections.Generic;
using QuaviTia.CYDEVIA.SLS.Core;

namespace QuaviTia.CYDEVIA.SLS.Infrastructure
{
    /// <summary>
    /// The registrar's current session: the customer and serial number it was opened for, the
    /// application's properties sent with every call, and the service's session ID once one has
    /// been obtained (empty until then).
    /// </summary>
    internal class SessionData
    {
        public SessionData()
        {
            CustomerID = string.Empty;
            SerialNumber = string.Empty;
            SessionID = string.Empty;
            AppProperties = new Dictionary<string, string>();
        }

        public string CustomerID { get; private set; }
        public string SerialNumber { get; private set; }
        public string SessionID { get; set; }
        public Dictionary<string, string> AppProperties { get; private set; }

        public void LoadAppData(CustomerDescriptor customerDescriptor, SoftwareDescriptor softwareDescriptor)
        {
            CustomerID = customerDescriptor.CustomerIdentifier;
            SerialNumber = softwareDescriptor.SerialNumber;
            AppProperties = softwareDescriptor.AppProperties != null
                ? new Dictionary<string, string>(softwareDescriptor.AppProperties)
                : new Dictionary<string, string>();
        }

        public bool IsSessionAvailable()
        {
            return !string.IsNullOrEmpty(SessionID);
        }

        /// <summary>
        /// Forgets the session ID; the loaded application data stays until the next LoadAppData.
        /// </summary>
        public void Clear()
        {
            SessionID = string.Empty;
        }
    }
}
