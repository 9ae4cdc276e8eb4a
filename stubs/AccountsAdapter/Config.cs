// Stand-in for the accounts data exchange adapter's config types (outside code that can't be had
// here): what the host gives the app adapter to open the accounts data.
namespace Sage.Accounts.Data.Exchange.Adapter
{
    public class Config
    {
        public string DataPath { get; set; }
        public string UserName { get; set; }
        public string Password { get; set; }
    }
}

namespace Sage.Accounts.Data.Exchange.Adapter.Legacy
{
    public class LegacyConfig
    {
        public string DataPath { get; set; }
        public string UserName { get; set; }
        public string Password { get; set; }
    }
}
