// Stand-in for the banking cloud client's models; the managed part only holds and passes them.
namespace Sage.BankingCloud.Client.Models
{
    public class BankTransaction { }

    public class BankEntity { }

    public class RuleAction { }

    public class Rule { }
}
