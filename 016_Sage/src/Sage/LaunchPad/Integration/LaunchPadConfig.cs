/*
 * Provides launchpad settings. Load returns a test configuration when TestLaunchpadConfigManager
 * reports that one exists. Otherwise it returns fixed live settings: a constant base address,
 * testing switched off and index.html as the test-harness page.
 */
using sgLaunchpad;

namespace Sage.LaunchPad.Integration
{
    class AccountsLaunchPadConfig : ILaunchpadConfig
    {
        #region ILaunchpadConfig Members

        public string BaseUri
        {
            get { return "http://desktophelp.example/50accounts/"; }
        }

        public bool TestInLive
        {
            get { return false; }
        }

        public string TestHarnessUrl
        {
            get { return "index.html"; }
        }

        #endregion
    }

    class AccountsLaunchPadConfigManager : ILaunchpadConfigManager
    {
        #region ILaunchpadConfigManager Members

        public ILaunchpadConfig Load()
        {
            // A test configuration, when present, takes precedence over the built-in settings.
            if (TestLaunchpadConfigManager.Exists())
                return TestLaunchpadConfigManager.Load();

            return new AccountsLaunchPadConfig();
        }

        #endregion
    }
}
