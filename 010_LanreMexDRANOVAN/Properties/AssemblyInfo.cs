using System.Runtime.CompilerServices;

// The tests start the company and VAT return jobs behind the library unlock.
[assembly: InternalsVisibleTo("LanreMex.DRANOVAN.Tests")]
