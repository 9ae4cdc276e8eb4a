using System.Runtime.CompilerServices;

[assembly: InternalsVisibleTo("LanreMex.X3.Tests")]
