using System.Runtime.CompilerServices;

// The accounting program's native half lives in this assembly and creates its internal classes;
// the example that plays that host, and the tests, get the same access.
[assembly: InternalsVisibleTo("SageHost")]
[assembly: InternalsVisibleTo("Sage.Tests")]
