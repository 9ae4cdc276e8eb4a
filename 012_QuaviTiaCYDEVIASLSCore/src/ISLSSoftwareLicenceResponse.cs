using System.Collections.Generic;

namespace QuaviTia.CYDEVIA.SLS.Core
{
    public interface ISLSSoftwareLicenceResponse : ISLSResponse
    {
        List<ISLSSoftware> SoftwareLicences { get; }
    }
}
