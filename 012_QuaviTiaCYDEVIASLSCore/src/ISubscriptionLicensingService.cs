/*
 * Declares the public licensing contract for client code, whose operations name the customer by
 * descriptors or by ID. Each returns a response object rather than the bool with an out Error used
 * by the internal interfaces.
 */
using System.Runtime.InteropServices;

namespace QuaviTia.CYDEVIA.SLS.Core
{
    /// <summary>
    /// ComVisible(true) exposes this interface to COM clients, so changing its members changes what
    /// those clients see.
    /// </summary>
    [ComVisible(true)]
    public interface ISubscriptionLicensingService
    {
        ISLSSoftwareLicenceResponse GetSoftwareLicence(
            CustomerDescriptor customerDescriptor,
            SoftwareDescriptor softwareDescriptor);

        ISLSEntitlementResponse GetEntitlementForCustomer(
            CustomerDescriptor customerDescriptor,
            SoftwareDescriptor softwareDescriptor);

        ISLSInstallationResponse GetInstallations(
            CustomerDescriptor customerDescriptor,
            SoftwareDescriptor softwareDescriptor);
        
        /// <summary>
        /// Unlike the other calls, this one names the customer by ID string alone.
        /// </summary>
        ISLSResponse ForceRefresh(string customerID);
        ISLSResponse UnregisterInstallation(CustomerDescriptor customerDescriptor, SoftwareDescriptor softwareDescriptor);
        ISLSResponse NotifyLicenceInfringement(ISLSSoftware softwareLicence, InfringementDescriptor infringementDescriptor);
        ISLSResponse CreateEntitlementRequest(string fullTargetFileName, CustomerDescriptor customerDescriptor, SoftwareDescriptor softwareDescriptor);
        ISLSResponse ImportEntitlement(string fullSourceFileName);
    }
}
