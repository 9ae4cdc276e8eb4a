/*
 * These tests cover the managed wrappers over native objects. Host callbacks are built from
 * delegates through NativeObject.New and passed in as pointers, and each test checks what crossed
 * the boundary in either direction. UI tests show real Windows Forms forms and pump the message
 * loop until a callback arrives or the form closes. The remaining tests cover a launchpad config
 * file, a bank feeds token file, image markup and assembly resolution.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using BankCloud;
using BankCloudRulesWrapper;
using BankCloudWrapper;
using InProductDiscoveryWrapper;
using NativeRuntime;
using Sage.Accounts;
using Sage.Accounts.HelpCentre;
using Sage.Accounts.Integration.e;
using Sage.BankFeeds;
using Sage.LaunchPad.Integration;
using Sage.SBD.Utils.Web;
using Xunit;

using ManagedEntityInfo = Sage.BankingCloud.Rules.Interfaces.EntityInfo;

public unsafe class JobsTests
{
    /// <summary>
    /// Runs the message loop at most 200 times, 5 ms apart (about one second), stopping early once
    /// done() is true. It never fails by itself; the assertions that follow decide the test.
    /// </summary>
    static void Pump(Func<bool> done)
    {
        for (int i = 0; i < 200 && !done(); i++)
        {
            Application.DoEvents();
            System.Threading.Thread.Sleep(5);
        }
    }

    [Fact]
    public void Rules_controller_asks_the_provider_for_a_page_of_entities_and_counts_them_all()
    {
        var asked = new List<string>();
        // Records every request and writes the requested entities into the native result vector.
        var getEntities = new EntitiesProvider.GetEntitiesMethod((self, type, filter, start, count, result) =>
        {
            asked.Add(new string(type) + "|" + new string(filter) + "|" + start + "|" + count);
            // A count of 0 means all entities and yields 3; otherwise count entities are numbered
            // from start, so start 4 and count 2 gives ids 4 and 5.
            int n = count == 0 ? 3 : count;
            var first = (BankCloud.EntityInfo*)std.Vector.Assign(result, n, sizeof(BankCloud.EntityInfo));
            for (int i = 0; i < n; i++)
                BankCloud.EntityInfo.Assign(first + i, (start + i).ToString(), new string(type), "E" + (start + i), "Name", false, false, true, true, false);
        });
        var provider = new std.EntitiesProviderPtr { Pointer = NativeObject.New(getEntities) };
        var rules = new BankingCloudRulesController(&provider);

        // The page request passes type, filter, start and count straight through.
        var page = rules.GetEntities("Nominal", "sales", 4, 2).Cast<ManagedEntityInfo>();
        Assert.Equal(new[] { "4 Nominal E4", "5 Nominal E5" }, page.Select(e => e.EntityID + " " + e.TypeName + " " + e.DisplayName));
        // The count is obtained with a start-0, count-0 request for everything, and the 3 entities
        // that come back are counted.
        Assert.Equal(3, rules.GetEntityCount("TaxCode", ""));
        Assert.Equal(new[] { "Nominal|sales|4|2", "TaxCode||0|0" }, asked);
    }

    [Fact]
    public void Crud_manager_creates_reads_updates_and_deletes_through_the_native_client()
    {
        // An in-memory native client, so every operation can be checked without a server.
        var crud = new BankCloudCrudManager(IBankCloudClient.NewInMemory(), "p", "h", "a", "t");

        Assert.True(crud.Create("Bank", "1200", "Current"));
        // Creating an existing key fails instead of overwriting it.
        Assert.False(crud.Create("Bank", "1200", "again"));
        Assert.True(crud.Update("Bank", "1200", "Current — renamed"));
        Assert.Equal("Current — renamed", crud.Read("Bank", "1200"));
        Assert.True(crud.Delete("Bank", "1200"));
        Assert.Null(crud.Read("Bank", "1200"));
    }

    [Fact]
    public void Discovery_window_passes_clicks_to_the_host_and_closes_after_an_action()
    {
        var clicks = new List<string>();
        var webLink = new IInProductDiscovery.ClickMethod((self, name) => { clicks.Add("link " + new string(name)); return 1; });
        var action = new IInProductDiscovery.ClickMethod((self, name) => { clicks.Add("action " + new string(name)); return 1; });
        // The two callbacks are handed over in order: web link, then action.
        var ipd = new IPDWebBrowserObject((IInProductDiscovery*)NativeObject.New(webLink, action), "<p/>", 2);
        var form = new SageWebBrowserForm(ipd);
        form.Show();
        Assert.Equal(900, form.ClientSize.Width);

        // Link clicks are forwarded, and the form stays open after one.
        ipd.WebLinkClicked("http://127.0.0.1/x");
        Pump(() => clicks.Count == 1);
        Assert.False(form.IsDisposed);
        ipd.ActionButtonClicked("BankFeeds");
        // After an action click the form disposes itself; the pump waits for that.
        Pump(() => form.IsDisposed);
        Assert.Equal(new[] { "link http://127.0.0.1/x", "action BankFeeds" }, clicks);
        Assert.True(form.IsDisposed);
    }

    [Fact]
    public void Help_centre_runs_a_command_in_the_host()
    {
        var commands = new List<string>();
        var execute = new HelpCentreCommandInterface.ExecuteCommandMethod((self, name) => { commands.Add(new string(name)); return 1; });
        // The host's command callback records each command name it receives.
        var help = new HelpCentreHandler("about:blank", (HelpCentreCommandInterface*)NativeObject.New(execute));
        using (var form = new SageWebBrowserForm(help))
        {
            form.Show();
            // The command reaches the host callback; the pump waits until it has.
            Assert.True(help.ExecuteCommand("OpenCustomers"));
            Pump(() => commands.Count == 1);
        }
        Assert.Equal(new[] { "OpenCustomers" }, commands);
    }

    [Fact]
    public void Launchpad_config_comes_from_the_test_file_when_there_is_one()
    {
        string file = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "launchpad.test.config");
        // Without the test file, the built-in base URI is used.
        Assert.Equal("http://desktophelp.example/50accounts/", new AccountsLaunchPadConfigManager().Load().BaseUri);
        // The file holds key=value lines that override the defaults.
        File.WriteAllText(file, "BaseUri=http://127.0.0.1/lp/\nTestInLive=true\n");
        try
        {
            var config = new AccountsLaunchPadConfigManager().Load();
            Assert.Equal("http://127.0.0.1/lp/", config.BaseUri);
            Assert.True(config.TestInLive);
        }
        finally
        {
            // The file is deleted even if an assertion fails, so later runs get the default again.
            File.Delete(file);
        }
    }

    [Fact]
    public void Bank_feeds_token_is_the_one_stored_for_the_data_path_until_cleanup()
    {
        string dataPath = Path.Combine(Path.GetTempPath(), "sagetests-" + Guid.NewGuid().ToString("N"));
        Directory.CreateDirectory(dataPath);
        try
        {
            var tokens = new BankFeedsAuthenticationProvider(dataPath);
            // No token file exists yet, so the data path is not registered.
            Assert.False(tokens.IsRegistered());
            File.WriteAllLines(Path.Combine(dataPath, "YOUR_CLIENT_ID.token"), new[] { "tb1zganh();", "abc" });
            // The provider returns the file's second line as the token.
            Assert.Equal("abc", tokens.GetAuthorisationToken());
            // Cleanup makes the data path unregistered again.
            tokens.Cleanup();
            Assert.False(tokens.IsRegistered());
        }
        finally
        {
            Directory.Delete(dataPath, true);
        }
    }

    [Fact]
    public void Image_block_names_the_feature_and_the_image()
    {
        // The alt text comes from the feature name given to the constructor, and src from the
        // method argument.
        Assert.Equal("<img alt='Cash Flow' src='cf.png' >", new InProductDiscoveryImpl.ImageBlockFormatter("Cash Flow").FormatContentImageBlock("cf.png"));
    }

    [Fact]
    public void Assembly_resolve_finds_only_an_assembly_already_loaded_under_that_name()
    {
        var loaded = typeof(Sage.Accounts.Integration.Utils).Assembly;
        // A full name already loaded resolves to that same assembly instance.
        Assert.Same(loaded, AssemblyResolveHandler.OnAssemblyResolve(null, new ResolveEventArgs(loaded.FullName)));
        // An unknown name gives null instead of throwing.
        Assert.Null(AssemblyResolveHandler.OnAssemblyResolve(null, new ResolveEventArgs("Sage, Version=9.9.9.9, Culture=neutral, PublicKeyToken=null")));
    }
}
