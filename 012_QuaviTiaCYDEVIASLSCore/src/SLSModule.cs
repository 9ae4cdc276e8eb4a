using System.Collections.Generic;

namespace QuaviTia.CYDEVIA.SLS.Core
{
    public class SLSModule : ISLSModule
    {
        public SLSModule()
        {
            Properties = new List<ISLSProperty>();
            Constraints = new List<ISLSSoftwareConstraint>();
        }

        public string Name { get; set; }
        public List<ISLSProperty> Properties { get; set; }
        public List<ISLSSoftwareConstraint> Constraints { get; set; }
    }
}
