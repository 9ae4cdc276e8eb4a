using System.Collections.Generic;
using System.Xml;

namespace QuaviTia.CYDEVIA.SLS.Core
{
    interface IEntitlementFactory
    {
        SLSEntitlement ToEntitlement(XmlDocument xmlDocument);
        SLSEntitlement ToEntitlementSummary(XmlDocument xmlDocument);
        List<string> GetSerialNumbersFromEntitlement(string entitlementPath);
        string GetCustomerIDFromEntitlementFile(string entitlementPath);
        string GetCustomerIDFromEntitlement(string xmlEntitlement);
    }
}
