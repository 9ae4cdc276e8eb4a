using System.Collections.Generic;

namespace QuaviTia.CYDEVIA.SLS.Core
{
    public interface ISLSInstallationResponse : ISLSResponse
    {
        List<ISLSSoftwareInstallation> Installations { get; }
    }
}
