/*
 * Forwards browser clicks to the native in-product discovery object as wide strings.
 */
using InProductDiscoveryWrapper;
using msclr.interop;

namespace Sage.Accounts
{
    public partial class IPDWebBrowserObject
    {
        private unsafe bool ExecuteWebLinkWorker(string action)
        {
            using (marshal_context context = new marshal_context())
            {
                return IInProductDiscovery.WebLinkClicked(m_iipd, context.marshal_as_wchar_t(action));
            }
        }

        // The action takes the user to the feature, so the discovery window closes behind it.
        private unsafe bool ExecuteActionWorker(string featureName)
        {
            bool executed;
            using (marshal_context context = new marshal_context())
            {
                executed = IInProductDiscovery.ActionButtonClicked(m_iipd, context.marshal_as_wchar_t(featureName));
            }
            // This runs after the marshal context is disposed and whatever the native call
            // returned, so the window closes even when the call fails. The saved result is
            // returned afterwards.
            CloseWindow();
            return executed;
        }
    }
}
