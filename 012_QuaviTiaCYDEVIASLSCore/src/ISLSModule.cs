using System.Collections.Generic;

namespace QuaviTia.CYDEVIA.SLS.Core
{
    public interface ISLSModule
    {
        string Name { get; }
        List<ISLSProperty> Properties { get; }
    }
}
