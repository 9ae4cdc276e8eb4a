using System;

namespace QuaviTia.CYDEVIA.SLS.Wrapper
{
    /// <summary>
    /// The licence service's operations as the registrar calls them: each returns true on success
    /// and on false gives the service's fault as an SLS error.
    /// </summary>
    internal interface ISubscriptionLicenceServiceWrapper
    {
        bool GetSessionID(string locale, string sourceID, string sourceVersion, string customerIdentifier, string softwareSerialNumber, QuaviTia.SubscriptionLicenceService.Property[] additionalInfo, out string sessionID, out global::QuaviTia.CYDEVIA.SLS.Core.Error error);

        bool CloseSession(string sessionID, out global::QuaviTia.CYDEVIA.SLS.Core.Error error);

        bool GetCustomerEntitlement(string sessionID, string installationHardwareSignature, QuaviTia.SubscriptionLicenceService.Property[] properties, out string entitlement, out global::QuaviTia.CYDEVIA.SLS.Core.Error error);

        bool RegisterSoftwareInstallation(string sessionID, DateTime registrationDate, string softwareSerialNumber, string softwareProductIdentifier, string softwareVersionNumber, string installationHardwareSignature, QuaviTia.SubscriptionLicenceService.Property[] properties, out global::QuaviTia.CYDEVIA.SLS.Core.Error error);

        bool UnregisterSoftwareInstallation(string sessionID, string softwareSerialNumber, string softwareProductIdentifier, string softwareVersionNumber, string hardwareID, QuaviTia.SubscriptionLicenceService.Property[] properties, out global::QuaviTia.CYDEVIA.SLS.Core.Error error);

        bool GetSoftwareInstallations(string sessionID, string softwareSerialNumber, string softwareProductIdentifier, string softwareVersionNumber, out string softwareInstallations, out global::QuaviTia.CYDEVIA.SLS.Core.Error error);

        bool NotifyLicenceInfringement(string sessionID, string softwareSerialNumber, string softwareProductIdentifier, string softwareVersionNumber, string hardwareID, string infringementCode, string infringementDetails, QuaviTia.SubscriptionLicenceService.Property[] properties, out global::QuaviTia.CYDEVIA.SLS.Core.Error error);
    }
}
