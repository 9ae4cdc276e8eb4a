// Stand-in for the web browser form library: a window holding a web browser whose page talks to a
// WebBrowserObject (its script object). The form hands itself to the object, and passes Escape
// and F1 on to it.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Sage.SBD.Utils.Web
{
    public class SageWebBrowser
    {
        public interface WebBrowserObject
        {
            void SetWebBrowserForm(SageWebBrowserForm form);
            void HelpRequested();
            void EscapePressed();
        }
    }

    public class SageWebBrowserForm : Form
    {
        private readonly SageWebBrowser.WebBrowserObject _browserObject;

        public SageWebBrowserForm(SageWebBrowser.WebBrowserObject browserObject)
        {
            _browserObject = browserObject;
            WebBrowser = new WebBrowser();
            WebBrowser.Dock = DockStyle.Fill;
            WebBrowser.ObjectForScripting = browserObject;
            Controls.Add(WebBrowser);
            KeyPreview = true;
            browserObject.SetWebBrowserForm(this);
        }

        public WebBrowser WebBrowser { get; private set; }

        public void SetClientSizeIfPossible(int width, int height)
        {
            Rectangle area = Screen.FromControl(this).WorkingArea;
            ClientSize = new Size(Math.Min(width, area.Width), Math.Min(height, area.Height));
        }

        public void LockdownWebbrowser()
        {
            WebBrowser.AllowWebBrowserDrop = false;
            WebBrowser.IsWebBrowserContextMenuEnabled = false;
            WebBrowser.WebBrowserShortcutsEnabled = false;
        }

        protected override void OnKeyDown(KeyEventArgs e)
        {
            if (e.KeyCode == Keys.Escape)
                _browserObject.EscapePressed();
            else if (e.KeyCode == Keys.F1)
                _browserObject.HelpRequested();
            base.OnKeyDown(e);
        }
    }
}
