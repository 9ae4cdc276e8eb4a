/*
 * A launchpad client handler registered under the name "ShowWindow". It ignores its argument and,
 * whenever it is handled, asks the stored manager to launch the stored page under the stored
 * parent window. It always returns null and reports an empty value.
 */
using System;
using sgLaunchpad;

namespace Sage.LaunchPad.Integration
{
    class ShowWindowClientHandler : IClientHandler
    {
        public ShowWindowClientHandler(LaunchpadManager manager, IntPtr parent, int pageId)
        {
            _manager = manager;
            _parent = parent;
            _pageId = pageId;
        }

        #region IClientHandler Members

        public string GetName()
        {
            return "ShowWindow";
        }

        public string GetValue()
        {
            return string.Empty;
        }

        public object Handle(string argument)
        {
            _manager.Launch(_parent, _pageId, true);
            return null;
        }

        #endregion

        LaunchpadManager _manager;
        IntPtr _parent;
        int _pageId;
    }
}
