using System.Reflection;
using System.Runtime.CompilerServices;

// The registrar reports this file version to the licence service as the SDK version.
[assembly: AssemblyFileVersion("1.0.0.0")]
[assembly: InternalsVisibleTo("QuaviTia.CYDEVIA.SLS.Tests")]
