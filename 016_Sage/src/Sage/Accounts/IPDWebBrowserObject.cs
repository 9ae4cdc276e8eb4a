/*
 * Hosts the in-product discovery popup in a Sage web-browser form. SetWebBrowserForm sizes and
 * locks the form, then navigates to an HTML page stored beside this assembly. It also records the
 * form, which the page's callbacks depend on. Link and action clicks from the page are marshalled
 * onto the form's thread through BeginInvoke. Escape and CloseWindow close the form and drop the
 * reference to it.
 */
using System.IO;

using Sage.SBD.Utils.Web;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace Sage.Accounts
{
    public partial class IPDWebBrowserObject : SageWebBrowser.WebBrowserObject
    {
        unsafe private InProductDiscoveryWrapper.IInProductDiscovery* m_iipd;

        SageWebBrowserForm m_form;

        string m_content;

        int m_featureCount;

        /// <summary>
        /// The bool result is marshalled as a single byte.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public delegate bool ExecuteActionDelegate(string action);

        unsafe public IPDWebBrowserObject(InProductDiscoveryWrapper.IInProductDiscovery* iipd, string content, int featureCount)
        {
            m_iipd = iipd;
            m_content = content;
            m_featureCount = featureCount;
        }

        public virtual void SetWebBrowserForm(SageWebBrowserForm form)
        {

            // The width doubles when more than one feature is shown: 3 features give 900×600,
            // while 1 gives 450×600.
            int webBrowserFormWidth = m_featureCount > 1 ? 900 : 450;
            form.SetClientSizeIfPossible( webBrowserFormWidth, 600 );
            form.LockdownWebbrowser();

            form.FormBorderStyle = FormBorderStyle.FixedToolWindow;
            form.MaximizeBox = false;
            form.MinimizeBox = false;
            form.ShowIcon = true;

            form.WebBrowser.Navigate(GetURI());

            // The form is recorded after navigation starts. WebLinkClicked and ActionButtonClicked
            // dereference m_form, so they need this call first and cannot be used after
            // CloseWindow clears it.
            m_form = form;
            form.Text = "";
        }

        public virtual void HelpRequested()
        {
        }

        public virtual void EscapePressed()
        {
            CloseWindow();
        }

        public string GetContent()
        {
            return m_content;
        }

        public void CloseWindow()
        {
            // The field is copied and cleared after closing, so a second CloseWindow or Escape
            // does nothing.
            SageWebBrowserForm form = m_form;
            if (form != null)
            {
                form.Close();
                m_form = null;
            }
        }
        public void WebLinkClicked(string action)
        {
            ExecuteActionDelegate executeActionDelegate = new ExecuteActionDelegate(ExecuteWebLinkWorker);
            m_form.BeginInvoke(executeActionDelegate, new object[] { action });
        }

        public void ActionButtonClicked(string featureName)
        {
            ExecuteActionDelegate executeActionDelegate = new ExecuteActionDelegate(ExecuteActionWorker);
            m_form.BeginInvoke(executeActionDelegate, new object[] { featureName });
        }

        /// <summary>
        /// Resolves the page relative to the folder of the executing assembly. An assembly in
        /// X\app.dll yields X\inproductdiscovery\inproductdiscovery.html, so the page must be
        /// deployed beside that assembly.
        /// </summary>
        private string GetURI()
        {
           string dllPath = Assembly.GetExecutingAssembly().Location;
           string dllFolder = Path.GetDirectoryName(dllPath);
           return Path.Combine(dllFolder, @"inproductdiscovery\inproductdiscovery.html");
        }
    }
}
