using System;
using System.Collections.Generic;

namespace QuaviTia.CYDEVIA.SLS.Core
{
    public class SLSSoftwareInstallation : ISLSSoftwareInstallation
    {
        public SLSSoftwareInstallation()
        {
            Properties = new List<ISLSProperty>();
        }

        public string CustomerIdentifier { get; set; }
        public string SoftwareID { get; set; }
        public string SoftwareSerialNumber { get; set; }
        public string SoftwareVersion { get; set; }
        public DateTime RegisteredDate { get; set; }
        public string HardwareSignature { get; set; }
        public List<ISLSProperty> Properties { get; set; }
    }
}
