using System.Xml;

namespace QuaviTia.CYDEVIA.SLS.Core
{
    interface IDocumentValidator
    {
        bool IsDocumentSignatureValid(XmlDocument xmlDocument);
        bool IsEntitlementHardwareSignatureValid(ISLSEntitlement entitlement);
        bool IsEntitlementDateRangeValid(ISLSEntitlement entitlement);
        bool IsEntitlementDateRangeExpiring(ISLSEntitlement entitlement);
        bool IsSystemDateInvalid(ISLSEntitlement entitlement);
    }
}
