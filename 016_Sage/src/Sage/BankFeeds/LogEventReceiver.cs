/*
 * Declares an internal class that has no members or behaviour of its own.
 */
using Sage.BankFeeds.Client.Common;

namespace Sage.BankFeeds
{
    internal class LogEventReceiver
    {
    }
}
