using System.Collections.Generic;

namespace QuaviTia.CYDEVIA.SLS.Core
{
    public class SLSInstallationResponse : SLSResponse, ISLSInstallationResponse
    {
        public SLSInstallationResponse()
        {
            Installations = new List<ISLSSoftwareInstallation>();
        }

        public List<ISLSSoftwareInstallation> Installations { get; set; }
    }
}
