using System.Collections.Generic;
using System.Xml;

namespace QuaviTia.CYDEVIA.SLS.Core
{
    interface ISoftwareFactory
    {
        List<ISLSSoftware> ToSoftware(XmlDocument xmlEntitlement);
    }
}
