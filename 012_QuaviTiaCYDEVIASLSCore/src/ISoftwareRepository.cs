/*
 * Declares the internal contract for keeping licence documents per customer: creating or
 * refreshing signed entitlement and installation documents, validating them into entitlement and
 * installation objects, adding missing hardware, selecting matching licences, and moving
 * entitlements through request and import files.
 */
using System.Collections.Generic;

namespace QuaviTia.CYDEVIA.SLS.Core
{
    interface ISoftwareRepository
    {
        /// <summary>
        /// Unlike the other methods, this one passes back a list of errors, so one call can report
        /// several failures.
        /// </summary>
        bool CreateOrRefreshSignedDocuments(CustomerDescriptor customerDescriptor, SoftwareDescriptor softwareDescriptor, out List<Error> errors);
        bool CreateEntitlement(CustomerDescriptor customerDescriptor, SoftwareDescriptor softwareDescriptor, out Error error);

        bool ValidateSignedDocuments(string customerID, out ISLSEntitlement entitlement, out List<ISLSSoftwareInstallation> installations, out Error error);
        bool ValidateEntitlement(string customerID, out ISLSEntitlement entitlement, out Error error);
        bool CreateOrRefreshInstallations(string customerID, out Error error, bool forceRefresh = false);
        bool ValidateInstallations(string customerID, out List<ISLSSoftwareInstallation> installations, out Error error);

        /// <summary>
        /// Entitlement and installations are passed by ref, so an implementation can replace the
        /// caller's objects with updated ones.
        /// </summary>
        bool RegisterMissingHardware(CustomerDescriptor customerDescriptor, SoftwareDescriptor softwareDescriptor,
            ref ISLSEntitlement entitlement, ref List<ISLSSoftwareInstallation> installations, out Error error);

        /// <summary>
        /// Licence matching works from an entitlement object, while installation matching looks up
        /// by customer ID.
        /// </summary>
        bool SelectMatchingLicences(ISLSEntitlement entitlement, SoftwareDescriptor softwareDescriptor, out List<ISLSSoftware> software, out Error error);
        bool SelectMatchingInstallations(string customerID, SoftwareDescriptor softwareDescriptor, out List<ISLSSoftwareInstallation> installations, out Error error);
        
        bool ForceRefresh(string customerID, out Error error);
        bool CreateEntitlementRequest(string fullTargetFileName, CustomerDescriptor customerDescriptor, SoftwareDescriptor softwareDescriptor, out Error error);
        bool ImportEntitlement(string fullSourceFileName, out Error error);
    }
}
