using System;
using System.Collections.Generic;

namespace QuaviTia.CYDEVIA.SLS.Core
{
    /// <summary>
    /// A customer's signed entitlement: when it was issued, until when it holds, the machine it is
    /// bound to and the software licences it grants.
    /// </summary>
    public interface ISLSEntitlement
    {
        string CustomerIdentifier { get; }
        DateTime IssuedDate { get; }
        DateTime ExpiryDate { get; }
        string HardwareSignature { get; }
        List<ISLSSoftware> Software { get; }
    }
}
