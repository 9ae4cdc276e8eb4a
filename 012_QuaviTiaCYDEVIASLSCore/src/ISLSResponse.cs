using System.Collections.Generic;

namespace QuaviTia.CYDEVIA.SLS.Core
{
    /// <summary>
    /// Outcome of an SDK call: its state, every error collected on the way, and whether the
    /// licence service could be reached.
    /// </summary>
    public interface ISLSResponse
    {
        SLSResponseState State { get; }
        List<Error> Errors { get; }
        bool IsInternetConnectionAvailable { get; set; }
    }
}
