/*
 * Keeps the browser form and sends it to the stored address. Command names reach the native
 * command interface as wide strings, which stay valid only inside the marshal context.
 */
using Sage.SBD.Utils.Web;
using Sage.Accounts.HelpCentre;
using msclr.interop;

public partial class HelpCentreHandler
{
    public virtual void SetWebBrowserForm(SageWebBrowserForm form)
    {
        m_form = form;
        form.WebBrowser.Navigate(m_URI);
    }

    private unsafe bool ExecuteCommandWorker(string commandName)
    {
        using (marshal_context context = new marshal_context())
        {
            return HelpCentreCommandInterface.ExecuteCommand(m_commandInterface, context.marshal_as_wchar_t(commandName));
        }
    }
}
