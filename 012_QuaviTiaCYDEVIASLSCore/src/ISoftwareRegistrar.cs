/*
 * Declares the internal contract for talking to a licence registrar: a connectivity check, a
 * session opened and closed with InitialiseSession and CloseSession, and calls that fetch
 * entitlement and installation content as strings or register, unregister and report
 * infringements.
 */
namespace QuaviTia.CYDEVIA.SLS.Core
{
    interface ISoftwareRegistrar
    {
        bool IsInternetConnectionAvailable();

        /// <summary>
        /// Only this call receives the customer and software descriptors; the fetch calls below
        /// take none.
        /// </summary>
        void InitialiseSession(CustomerDescriptor customerDescriptor, SoftwareDescriptor softwareDescriptor);
        void CloseSession();

        bool GetEntitlement(out string entitlementContent, out Error error);
        bool GetInstallations(out string installationsContent, out Error error);
        bool RegisterInstallation(ISLSSoftware softwareLicence, out Error error);
        bool UnregisterInstallation(ISLSSoftware softwareLicence, out Error error);
        bool NotifyLicenceInfringement(ISLSSoftware softwareLicence, InfringementDescriptor infringementDescriptor, out Error error);
    }
}
