using System.Collections.Generic;

namespace QuaviTia.CYDEVIA.SLS.Core
{
    public class SLSSoftwareLicenceResponse : SLSResponse, ISLSSoftwareLicenceResponse
    {
        private List<ISLSSoftware> _softwareLicences = new List<ISLSSoftware>();

        /// <summary>
        /// Never null: a failed lookup hands in null, which reads back as no licences.
        /// </summary>
        public List<ISLSSoftware> SoftwareLicences
        {
            get { return _softwareLicences; }
            set { _softwareLicences = value ?? new List<ISLSSoftware>(); }
        }
    }
}
