using System.Xml;

namespace QuaviTia.CYDEVIA.SLS.Core
{
    interface IEntitlementRequestFactory
    {
        XmlDocument BuildEntitlementRequest(CustomerDescriptor customerDescriptor, SoftwareDescriptor softwareDescriptor, DeviceDescriptor deviceDescriptor, out Error error);
    }
}
