using System;
using System.Collections.Generic;

namespace QuaviTia.CYDEVIA.SLS.Core
{
    /// <summary>
    /// One software licence of an entitlement.
    /// </summary>
    public interface ISLSSoftware
    {
        string CustomerIdentifier { get; }
        string SoftwareID { get; }
        string SoftwareSerialNumber { get; }
        string SoftwareVersion { get; }
        DateTime ValidFrom { get; }
        DateTime ValidTo { get; }
        DateTime EntitlementExpiry { get; }
        List<ISLSProperty> Properties { get; }
        List<ISLSModule> Modules { get; }
    }
}
