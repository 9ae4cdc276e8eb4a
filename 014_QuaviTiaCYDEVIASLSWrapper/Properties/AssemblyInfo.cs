using System.Runtime.CompilerServices;

// The wrapper, its proxy and their factory are internal; the infrastructure wires them up.
[assembly: InternalsVisibleTo("QuaviTia.CYDEVIA.SLS.Infrastructure")]
[assembly: InternalsVisibleTo("QuaviTia.CYDEVIA.SLS.Tests")]
