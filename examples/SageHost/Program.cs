// Plays the native accounting program that loads the managed part in-process: it lays out the
// 32-bit structures and native objects the managed code reads and calls, creates the managed
// classes as the host does, and prints what each gives back. Run under xvfb-run (it opens forms).
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using BankCloud;
using BankCloudRulesWrapper;
using BankCloudTransactionApprovalWrapper;
using BankCloudWrapper;
using InProductDiscoveryWrapper;
using NativeRuntime;
using Sage.Accounts;
using Sage.Accounts.HelpCentre;
using Sage.Accounts.Integration;
using Sage.Accounts.Integration.e;
using Sage.BankFeeds;
using Sage.BankingCloud.Rules.Interfaces;
using Sage.LaunchPad.Integration;
using Sage.SBD.Utils.Web;
using sgLaunchpad;

using ManagedEntityInfo = Sage.BankingCloud.Rules.Interfaces.EntityInfo;

/// <summary>
/// Pointer code runs throughout, so the whole class is an unsafe context.
/// </summary>
static unsafe class Program
{
    /// <summary>
    /// With this origin, Days(1970, 1, 1) is 1 and Days(2149, 6, 5) is 65535, the largest value a
    /// ushort holds.
    /// </summary>
    static readonly DateTime DayZero = new DateTime(1969, 12, 31);

    static ushort Days(int year, int month, int day)
    {
        // Both dates are at midnight, so TotalDays is a whole number before the cast.
        return (ushort)(new DateTime(year, month, day) - DayZero).TotalDays;
    }

    static void Title(string text)
    {
        Console.WriteLine();
        Console.WriteLine("== " + text);
    }

    /// <summary>
    /// Formats one object per line: each property as Name=value, joined by " | ". Collections are
    /// left out but strings are kept, since a string is also IEnumerable. Dates show only year,
    /// month and day, and a null value passes the filter and prints as nothing after "=".
    /// </summary>
    static string Row(object item)
    {
        return string.Join(" | ", TypeDescriptor.GetProperties(item).Cast<PropertyDescriptor>()
            .Where(p => !(p.GetValue(item) is IEnumerable) || p.GetValue(item) is string)
            .Select(p => p.Name + "=" + (p.GetValue(item) is DateTime d ? d.ToString("yyyy-MM-dd") : p.GetValue(item))));
    }

    /// <summary>
    /// Lets queued window messages and timer work run: up to 200 rounds of DoEvents plus a 10 ms
    /// sleep, about two seconds in all. It ends early once done returns true, and it returns the
    /// same way on timeout, so callers print the state they waited for.
    /// </summary>
    static void Pump(Func<bool> done)
    {
        for (int i = 0; i < 200 && !done(); i++)
        {
            Application.DoEvents();
            System.Threading.Thread.Sleep(10);
        }
    }

    // ---- the host's native data ----

    static readonly object[][] Transactions =
    {
        new object[] { "Rent",      "Current", "Payment", "SO-114", -950.00, Days(2024, 1, 3) },
        new object[] { "Sales",     "Current", "Receipt", "INV-88", 1200.50, Days(2024, 1, 9) },
        new object[] { "Fuel",      "Card",    "Payment", "CARD-7",  -64.20, Days(2024, 1, 12) },
        new object[] { "Sales",     "Savings", "Receipt", "INV-91",  310.00, Days(2024, 2, 2) },
        new object[] { "Insurance", "Current", "Payment", "DD-3",   -120.75, Days(2024, 2, 14) },
        new object[] { "Interest",  "Savings", "Receipt", "INT-2",     4.12, Days(2024, 3, 1) },
    };

    /// <summary>
    /// Five Nominal codes, two tax codes and one department. The provider below filters these rows
    /// by type and by text found in "id name".
    /// </summary>
    static readonly string[][] Entities =
    {
        // type, id, name
        new[] { "Nominal", "4000", "Sales Type A" },
        new[] { "Nominal", "4010", "Sales Type B" },
        new[] { "Nominal", "7100", "Rent and Rates" },
        new[] { "Nominal", "7300", "Fuel and Oil" },
        new[] { "Nominal", "7304", "Vehicle Insurance" },
        new[] { "TaxCode", "T1", "Standard rate" },
        new[] { "TaxCode", "T0", "Zero rated" },
        new[] { "Department", "1", "Head office" },
    };

    /// <summary>
    /// Writes one native EntityInfo in place: the managed id, type and display name, plus two
    /// display columns (Code, width 60, the key; Name, width 200). Nominal entities also get one
    /// related Department entity.
    /// </summary>
    static void LayOutEntity(ManagedEntityInfo info, BankCloud.EntityInfo* e)
    {
        BankCloud.EntityInfo.Assign(e, info.EntityID, info.TypeName, info.DisplayName, "Name", false, info.TypeName == "Nominal", true, info.TypeName == "Nominal", false);
        ColumnInfo* columns = (ColumnInfo*)std.Vector.Assign(BankCloud.EntityInfo.DisplayColumns(e), 2, sizeof(ColumnInfo));
        ColumnInfo.Assign(columns, "Code", "Code", 60, true);
        ColumnInfo.Assign(columns + 1, "Name", "Name", 200, false);
        if (info.TypeName == "Nominal")
        {
            BankCloud.EntityInfo* related = (BankCloud.EntityInfo*)std.Vector.Assign(BankCloud.EntityInfo.RelatedEntities(e), 1, sizeof(BankCloud.EntityInfo));
            BankCloud.EntityInfo.Assign(related, "1", "Department", "Head office", "Name", true, false, true, false, true);
        }
    }

    static int Main()
    {
        Title("assembly-name predicate and resolve handler");
        // Hooks the handler into the current AppDomain, then calls it directly: the first name is
        // of an assembly already loaded, the second of none.
        AssemblyResolveHandler.Install();
        string loaded = typeof(Utils).Assembly.FullName;
        Console.WriteLine("{0} -> {1}", loaded, AssemblyResolveHandler.OnAssemblyResolve(null, new ResolveEventArgs(loaded)) != null ? "found loaded" : "not found");
        Console.WriteLine("Nowhere, Version=1.0.0.0 -> {0}", AssemblyResolveHandler.OnAssemblyResolve(null, new ResolveEventArgs("Nowhere, Version=1.0.0.0")) != null ? "found loaded" : "not found");
        Console.WriteLine("predicate(Sage = this assembly's name): {0}", new AssemblyNameMatchPredicate(new ResolveEventArgs(loaded)).CompareAssemblyName(typeof(Utils).Assembly));

        Title("date conversions");
        // Each date goes to the accounts form and back, so each printed line shows whether the
        // round trip keeps the date.
        foreach (DateTime date in new[] { new DateTime(1970, 1, 1), new DateTime(2024, 2, 14), new DateTime(2149, 6, 5) })
        {
            ushort accountsDate = Utils.managedDateToAccountsDate(date);
            Console.WriteLine("{0:yyyy-MM-dd} -> {1} -> {2:yyyy-MM-dd}", date, accountsDate, Utils.accountsDateToManagedDate(accountsDate));
        }

        Title("transaction approval");
        // Plays the native GetTransactions: it sizes the result vector for all six rows and writes
        // each one as a native Transaction record, which the managed side reads by fixed offsets.
        var getTransactions = new TransactionApproval.GetTransactionsMethod((self, result) =>
        {
            Transaction* first = (Transaction*)std.Vector.Assign(result, Transactions.Length, sizeof(Transaction));
            for (int i = 0; i < Transactions.Length; i++)
            {
                object[] t = Transactions[i];
                Transaction.Assign(first + i, (string)t[0], (string)t[1], (string)t[2], (string)t[3], (double)t[4], (ushort)t[5]);
            }
        });
        // The delegate goes to NativeObject.New, and the resulting pointer is what the managed
        // class calls through.
        var approval = new BankCloudTransactionApproval((TransactionApproval*)NativeObject.New(getTransactions));
        Console.WriteLine("columns: " + string.Join(", ", approval.GetTransactionColumns().Select(c => c.Name + (c.IsKey ? "*" : ""))));
        // Three rows are dated in January: the 3rd, the 9th and the 12th.
        var january = new DateRange { fromDate = new DateTime(2024, 1, 1), toDate = new DateTime(2024, 1, 31) };
        var byAmountDown = new ColumnSortInformation { Name = "Amount", SortOrder = ColumnSortOrder.Descending };
        Console.WriteLine("January, by amount descending:");
        foreach (object row in approval.GetTransactionsInfo(january, byAmountDown, 0, 0, null)) Console.WriteLine("  " + Row(row));
        Console.WriteLine("count: " + approval.GetTransactionCount());
        var allByDate = new ColumnSortInformation { Name = "Date", SortOrder = ColumnSortOrder.Ascending };
        var all = new DateRange { fromDate = new DateTime(2024, 1, 1), toDate = new DateTime(2024, 12, 31) };
        // start is page * 4, so 0 and then 4. The six 2024 rows fill the first page and leave two
        // rows for the second.
        for (int page = 0; page < 2; page++)
        {
            Console.WriteLine("2024 by date, page {0} of 4 rows:", page + 1);
            foreach (object row in approval.GetTransactionsInfo(all, allByDate, page * 4, 4, null)) Console.WriteLine("  " + Row(row));
        }
        Console.WriteLine("count: " + approval.GetTransactionCount());
        Console.WriteLine("same range, by rule ascending, first 3:");
        foreach (object row in approval.GetTransactionsInfo(all, new ColumnSortInformation { Name = "Rule", SortOrder = ColumnSortOrder.Ascending }, 0, 3, null)) Console.WriteLine("  " + Row(row));

        Title("banking cloud rules controller");
        // Plays the native provider. It keeps rows of the requested type: all of them when the
        // filter is empty, otherwise those whose "id name" contains the filter in any case. It
        // then skips start rows and takes at most count, with 0 meaning no limit; for "sales" that
        // keeps 4000 and 4010.
        var getEntities = new EntitiesProvider.GetEntitiesMethod((self, entityType, filter, start, count, result) =>
        {
            string type = new string(entityType), text = new string(filter);
            var matches = Entities.Where(e => e[0] == type && (text.Length == 0 || (e[1] + " " + e[2]).IndexOf(text, StringComparison.OrdinalIgnoreCase) >= 0))
                                  .Skip(start).Take(count == 0 ? int.MaxValue : count).ToList();
            BankCloud.EntityInfo* first = (BankCloud.EntityInfo*)std.Vector.Assign(result, matches.Count, sizeof(BankCloud.EntityInfo));
            for (int i = 0; i < matches.Count; i++)
                LayOutEntity(new ManagedEntityInfo { TypeName = matches[i][0], EntityID = matches[i][1], DisplayName = matches[i][2] }, first + i);
        });
        // The provider and the rule manager are handed over as addresses of these locals, which
        // stay alive for the rest of Main.
        std.EntitiesProviderPtr provider = new std.EntitiesProviderPtr { Pointer = NativeObject.New(getEntities) };
        std.RuleManagerPtr ruleManager = new std.RuleManagerPtr();
        var rules = new BankingCloudRulesController(null, &provider, &ruleManager);
        foreach (string[] query in new[] { new[] { "Nominal", "" }, new[] { "Nominal", "sales" }, new[] { "TaxCode", "" }, new[] { "Customer", "" } })
        {
            IList found = rules.GetEntities(query[0], query[1]);
            Console.WriteLine("{0} '{1}': {2} -> {3}", query[0], query[1], rules.GetEntityCount(query[0], query[1]),
                string.Join(", ", found.Cast<ManagedEntityInfo>().Select(e => e.EntityID + " " + e.DisplayName)));
        }
        // Start 2 and count 2 on the five Nominal rows skip 4000 and 4010 and take 7100 and 7300.
        Console.WriteLine("Nominal page 2 of 2: " + string.Join(", ", rules.GetEntities("Nominal", "", 2, 2).Cast<ManagedEntityInfo>().Select(e => e.EntityID)));

        Title("entity info conversion");
        // One native EntityInfo on the native heap, laid out like a provider row but with a longer
        // display name.
        BankCloud.EntityInfo* native = (BankCloud.EntityInfo*)NativeHeap.Alloc(sizeof(BankCloud.EntityInfo));
        LayOutEntity(new ManagedEntityInfo { TypeName = "Nominal", EntityID = "7304", DisplayName = "Vehicle Insurance (commercial fleet)" }, native);
        ManagedEntityInfo converted = Utils.nativeEntityInfoToManagedEntityInfo(native);
        Console.WriteLine(Row(converted));
        Console.WriteLine("  columns: " + string.Join(", ", converted.DisplayColumns.Select(c => c.Name + "/" + c.Caption + "/" + c.Width + (c.IsKey ? "*" : ""))));
        Console.WriteLine("  related: " + string.Join(", ", converted.RelatedEntities.Select(Row)));

        Title("bank cloud CRUD manager");
        // A native client kept in memory, reached through the same pointer calls the CRUD manager
        // makes.
        var client = IBankCloudClient.NewInMemory();
        var crud = new BankCloudCrudManager(client, "accounts", "X-Provider: accounts", "http://127.0.0.1:5080/api/", "http://127.0.0.1:5080/token");
        Console.WriteLine("settings: {0}, {1}, {2}, {3}", crud.ProductID, crud.ProviderHeader, crud.APIEndpoint, crud.APITokenServiceEndpoint);
        Console.WriteLine("create bank 1200: " + crud.Create("BankAccount", "1200", "{\"name\":\"Current\"}"));
        // A second Create with the same id shows how the client answers a duplicate.
        Console.WriteLine("create bank 1200 again: " + crud.Create("BankAccount", "1200", "{}"));
        Console.WriteLine("read: " + crud.Read("BankAccount", "1200"));
        Console.WriteLine("update: " + crud.Update("BankAccount", "1200", "{\"name\":\"Current account\"}") + ", read: " + crud.Read("BankAccount", "1200"));
        // Read returns null after the delete, and ?? turns that into "(none)".
        Console.WriteLine("delete: " + crud.Delete("BankAccount", "1200") + ", read: " + (crud.Read("BankAccount", "1200") ?? "(none)"));

        Title("in-product discovery");
        var clicks = new List<string>();
        // Both host callbacks record the name they were given and return 1.
        var webLink = new IInProductDiscovery.ClickMethod((self, name) => { clicks.Add("web link " + new string(name)); return 1; });
        var action = new IInProductDiscovery.ClickMethod((self, name) => { clicks.Add("action " + new string(name)); return 1; });
        IInProductDiscovery* iipd = (IInProductDiscovery*)NativeObject.New(webLink, action);
        string content = new InProductDiscoveryImpl.ImageBlockFormatter("Bank Feeds").FormatContentImageBlock("bankfeeds.png");
        var ipd = new IPDWebBrowserObject(iipd, content, 2);
        var form = new SageWebBrowserForm(ipd);
        form.Show();
        Console.WriteLine("form {0}x{1}, border {2}, maximize box {3}", form.ClientSize.Width, form.ClientSize.Height, form.FormBorderStyle, form.MaximizeBox);
        Console.WriteLine("content: " + ipd.GetContent());
        ipd.WebLinkClicked("https://example.invalid/bankfeeds");
        // Pump keeps messages moving until the callback is recorded. The action click also closes
        // the window, so the second wait also checks IsDisposed.
        Pump(() => clicks.Count == 1);
        ipd.ActionButtonClicked("BankFeeds");
        Pump(() => clicks.Count == 2 && form.IsDisposed);
        Console.WriteLine("host saw: " + string.Join("; ", clicks) + "; form closed: " + form.IsDisposed);
        // The assignment inside the call replaces ipd, so EscapePressed below goes to this second
        // object; both objects share the same native iipd.
        var second = new SageWebBrowserForm(ipd = new IPDWebBrowserObject(iipd, content, 1));
        second.Show();
        Console.WriteLine("one feature: width {0}", second.ClientSize.Width);
        ipd.EscapePressed();
        Pump(() => second.IsDisposed);
        Console.WriteLine("escape closed it: " + second.IsDisposed);

        Title("help centre");
        var commands = new List<string>();
        var execute = new HelpCentreCommandInterface.ExecuteCommandMethod((self, name) => { commands.Add(new string(name)); return 1; });
        // A command callback records each command name. The handler gets the help page address and
        // that native interface.
        var help = new HelpCentreHandler("http://127.0.0.1/helpcentre/index.html", (HelpCentreCommandInterface*)NativeObject.New(execute));
        var helpForm = new SageWebBrowserForm(help);
        helpForm.Show();
        Console.WriteLine("ExecuteCommand(OpenBankFeeds): " + help.ExecuteCommand("OpenBankFeeds"));
        Pump(() => commands.Count == 1);
        Console.WriteLine("host ran: " + string.Join(", ", commands));
        helpForm.Close();

        Title("launchpad");
        // Load runs once without the test file and once with it in the program's base directory.
        // The file is deleted afterwards, so a later run starts without it.
        string testConfig = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "launchpad.test.config");
        ILaunchpadConfig config = new AccountsLaunchPadConfigManager().Load();
        Console.WriteLine("config: {0}, test in live {1}, harness {2}", config.BaseUri, config.TestInLive, config.TestHarnessUrl);
        File.WriteAllLines(testConfig, new[] { "BaseUri=http://127.0.0.1:8080/launchpad/", "TestInLive=true", "TestHarnessUrl=harness.html" });
        config = new AccountsLaunchPadConfigManager().Load();
        Console.WriteLine("with {0}: {1}, test in live {2}, harness {3}", Path.GetFileName(testConfig), config.BaseUri, config.TestInLive, config.TestHarnessUrl);
        File.Delete(testConfig);
        var showWindow = new ShowWindowClientHandler(new LaunchpadManager(new AccountsLaunchPadConfigManager()), new IntPtr(0x1F00), 7);
        // GetName, GetValue and Handle are called directly, the last one with an empty string.
        Console.WriteLine("handler {0} value '{1}':", showWindow.GetName(), showWindow.GetValue());
        showWindow.Handle(string.Empty);

        Title("bank feeds token");
        string dataPath = Path.Combine(Path.GetTempPath(), "sagehost-" + Guid.NewGuid().ToString("N"));
        // The data folder does not exist yet, so the first line prints the provider's answers for
        // a user who never signed in.
        var tokens = new BankFeedsAuthenticationProvider(dataPath);
        Console.WriteLine("before sign-in: registered {0}, token '{1}'", tokens.IsRegistered(), tokens.GetAuthorisationToken());
        Directory.CreateDirectory(dataPath); // what the sign-in window leaves behind
        // The second line gets a fresh eight-hex-digit suffix on each run.
        File.WriteAllLines(Path.Combine(dataPath, "YOUR_CLIENT_ID.token"), new[] { "tb1zganh();", "token-" + Guid.NewGuid().ToString("N").Substring(0, 8) });
        Console.WriteLine("signed in: registered {0}, token '{1}'", tokens.IsRegistered(), tokens.GetAuthorisationToken());
        // IsRegistered is asked again after Cleanup, to show Cleanup's effect on the same folder.
        tokens.Cleanup();
        Console.WriteLine("after cleanup: registered {0}", tokens.IsRegistered());
        Directory.Delete(dataPath, true);

        Title("image block formatter");
        // The same formatter as the discovery content, with another title and image.
        Console.WriteLine(new InProductDiscoveryImpl.ImageBlockFormatter("Cash Flow").FormatContentImageBlock("cashflow.png"));
        return 0;
    }

}
