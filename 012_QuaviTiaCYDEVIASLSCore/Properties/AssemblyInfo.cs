using System.Runtime.CompilerServices;

// The registrar and repository contracts are internal to the SDK; the infrastructure implements them.
[assembly: InternalsVisibleTo("QuaviTia.CYDEVIA.SLS.Infrastructure")]
[assembly: InternalsVisibleTo("QuaviTia.CYDEVIA.SLS.Tests")]
