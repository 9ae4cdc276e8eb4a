// Stand-in for the launchpad library: its configuration contracts, the test configuration read
// from launchpad.test.config (lines Name=Value) beside the program, client handlers, and the
// manager that opens a launchpad page over a window (here it reports the page it would show).
using System;
using System.Collections.Generic;
using System.IO;

namespace sgLaunchpad
{
    public interface ILaunchpadConfig
    {
        string BaseUri { get; }
        bool TestInLive { get; }
        string TestHarnessUrl { get; }
    }

    public interface ILaunchpadConfigManager
    {
        ILaunchpadConfig Load();
    }

    public interface IClientHandler
    {
        string GetName();
        string GetValue();
        object Handle(string argument);
    }

    public static class TestLaunchpadConfigManager
    {
        private class TestConfig : ILaunchpadConfig
        {
            public string BaseUri { get; set; }
            public bool TestInLive { get; set; }
            public string TestHarnessUrl { get; set; }
        }

        private static string FilePath
        {
            get { return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "launchpad.test.config"); }
        }

        public static bool Exists()
        {
            return File.Exists(FilePath);
        }

        public static ILaunchpadConfig Load()
        {
            var values = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
            foreach (string line in File.ReadAllLines(FilePath))
            {
                int eq = line.IndexOf('=');
                if (eq > 0) values[line.Substring(0, eq).Trim()] = line.Substring(eq + 1).Trim();
            }
            string value;
            return new TestConfig
            {
                BaseUri = values.TryGetValue("BaseUri", out value) ? value : string.Empty,
                TestInLive = values.TryGetValue("TestInLive", out value) && bool.Parse(value),
                TestHarnessUrl = values.TryGetValue("TestHarnessUrl", out value) ? value : string.Empty
            };
        }
    }

    public class LaunchpadManager
    {
        private readonly ILaunchpadConfigManager _configManager;

        public LaunchpadManager(ILaunchpadConfigManager configManager)
        {
            _configManager = configManager;
        }

        public void Launch(IntPtr parent, int pageId, bool show)
        {
            ILaunchpadConfig config = _configManager.Load();
            Uri page = new Uri(new Uri(config.BaseUri), config.TestInLive ? config.TestHarnessUrl : string.Empty);
            Console.WriteLine("launchpad: page {0} of {1} over window 0x{2:X}{3}", pageId, page, parent.ToInt64(), show ? ", shown" : "");
        }
    }
}
