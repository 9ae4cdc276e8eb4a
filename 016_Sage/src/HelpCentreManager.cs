/*
 * Connects a help-centre web page to a native command interface. The handler stores the page
 * address and a native command pointer. ExecuteCommand does not run the named command directly; it
 * queues it onto the hosting form's UI thread.
 */
using Sage.SBD.Utils.Web;
using System.Windows.Forms;
using Sage.Accounts.HelpCentre;

public delegate bool ExecuteCommandDelegate(string commandName);

public partial class HelpCentreHandler : Sage.SBD.Utils.Web.SageWebBrowser.WebBrowserObject
{
    private string m_URI;

    private unsafe HelpCentreCommandInterface* m_commandInterface;

    private SageWebBrowserForm m_form;

    public unsafe HelpCentreHandler(string URI, HelpCentreCommandInterface* commandInterface)
    {
        m_commandInterface = commandInterface;
        
        m_URI = URI;
    }

    public virtual void HelpRequested()
    {
    }

    public virtual void EscapePressed()
    {
    }

    public  bool ExecuteCommand(string commandName)
    {
        ExecuteCommandDelegate executeCommandDelegate = new ExecuteCommandDelegate(ExecuteCommandWorker);
        // BeginInvoke only queues the worker and returns at once, so the true below means the
        // command was queued, not that it succeeded. m_form is dereferenced here, so it must be
        // set before any command arrives.
        m_form.BeginInvoke(executeCommandDelegate, new object [] {commandName});

        return true;
    }
}
