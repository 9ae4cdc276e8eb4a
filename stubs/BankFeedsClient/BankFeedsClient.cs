// Stand-in for the bank feeds client library: the token provider contract it asks the accounting
// program for, and its Common namespace (the managed part imports it for its log receiver).
namespace Sage.BankFeeds.Client.OAuth
{
    public interface ITokenProvider
    {
        string GetAuthorisationToken();
        bool IsRegistered();
        void Cleanup();
    }
}

namespace Sage.BankFeeds.Client.Common
{
    public enum LogLevel { Debug, Info, Warning, Error }
}
