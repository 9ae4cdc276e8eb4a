using System.Collections.Generic;

namespace QuaviTia.CYDEVIA.SLS.Core
{
    /// <summary>
    /// A licence infringement to report: its code, a description and the application's properties.
    /// </summary>
    public class InfringementDescriptor
    {
        public string Code { get; set; }
        public string Description { get; set; }
        public Dictionary<string, string> AppProperties { get; set; }
    }
}
