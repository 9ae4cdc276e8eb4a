using System;
using System.Collections.Generic;

namespace QuaviTia.CYDEVIA.SLS.Core
{
    public class SLSEntitlement : ISLSEntitlement
    {
        public SLSEntitlement()
        {
            Software = new List<ISLSSoftware>();
            Properties = new List<ISLSProperty>();
        }

        public string CustomerIdentifier { get; set; }
        public DateTime IssuedDate { get; set; }
        public DateTime ExpiryDate { get; set; }
        public string HardwareSignature { get; set; }
        public List<ISLSSoftware> Software { get; set; }
        public List<ISLSProperty> Properties { get; set; }
    }
}
