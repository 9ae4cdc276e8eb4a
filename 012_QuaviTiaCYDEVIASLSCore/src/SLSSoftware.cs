using System;
using System.Collections.Generic;

namespace QuaviTia.CYDEVIA.SLS.Core
{
    public class SLSSoftware : ISLSSoftware
    {
        public SLSSoftware()
        {
            Properties = new List<ISLSProperty>();
            Modules = new List<ISLSModule>();
            SoftwareConstraints = new List<ISLSSoftwareConstraint>();
            NestedSoftware = new List<ISLSSoftware>();
        }

        public string CustomerIdentifier { get; set; }
        public string SoftwareID { get; set; }
        public string SoftwareSerialNumber { get; set; }
        public string SoftwareVersion { get; set; }
        public DateTime ValidFrom { get; set; }
        public DateTime ValidTo { get; set; }
        public DateTime EntitlementExpiry { get; set; }
        public List<ISLSProperty> Properties { get; set; }
        public List<ISLSModule> Modules { get; set; }
        public List<ISLSSoftwareConstraint> SoftwareConstraints { get; set; }
        public List<ISLSSoftware> NestedSoftware { get; set; }

        /// <summary>
        /// Installations registered against this licence; -1 until counted.
        /// </summary>
        public int InstallationCount { get; set; }
    }
}
