using System.Collections.Generic;
using System.Xml;

namespace QuaviTia.CYDEVIA.SLS.Core
{
    interface IInstallationsFactory
    {
        List<ISLSSoftwareInstallation> ToInstallations(XmlDocument xmlInstallations);
    }
}
