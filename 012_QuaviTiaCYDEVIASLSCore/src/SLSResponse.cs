using System.Collections.Generic;

namespace QuaviTia.CYDEVIA.SLS.Core
{
    public class SLSResponse : ISLSResponse
    {
        private readonly List<Error> _errors = new List<Error>();

        public SLSResponseState State { get; set; }

        public List<Error> Errors
        {
            get { return _errors; }
        }

        public bool IsInternetConnectionAvailable { get; set; }
    }
}
