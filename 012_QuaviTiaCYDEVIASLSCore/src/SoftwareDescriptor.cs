using System.Collections.Generic;

namespace QuaviTia.CYDEVIA.SLS.Core
{
    /// <summary>
    /// Identifies the software a licensing call is made for. Empty fields act as wildcards when
    /// licences are matched; AppProperties are sent to the service as name/value properties.
    /// </summary>
    public class SoftwareDescriptor
    {
        public string SerialNumber { get; set; }
        public string ProductIdentifier { get; set; }
        public string VersionNumber { get; set; }
        public Dictionary<string, string> AppProperties { get; set; }
    }
}
