/*
 * Connects the host application to Sage X3 through the IAdapter contract: GetAvailableCompanies
 * shows a logon dialog until a web-service connection tests good, then lists the companies that
 * connection reaches. The WebServicesX3 connection built there is kept in a field and reused by
 * the VAT period, VAT return and submission-response calls, so GetAvailableCompanies has to run
 * first. Each later call wraps the chosen company in a new Companie over that shared connection,
 * and Close only logs.
 */
using System.Collections.Generic;
using System.ComponentModel.Composition;
using LanreMex.Interfaces;
using System.Diagnostics;
using LanreMex.X3.framework;
using System.Windows.Forms;
using LanreMex.X3.configurator;
using System.Net.Sockets;


namespace LanreMex.X3

{
    /// <summary>
    /// MEF's InheritedExport exports this class and any class derived from it.
    /// </summary>
    [InheritedExport]
    public class Adapter : IAdapter
    {
        public const string ProxyTypeName = "Sage X3";
        
        /// <summary>
        /// Name of the last context picked in the logon dialog, handed to the next dialog,
        /// including on later calls to GetAvailableCompanies.
        /// </summary>
        string DefaultX3Application = "";
        private Logger _logger = Logger.CreateLogger("LanreMex.X3.Adapter");
        private WebServicesX3 webServicesX3Connect;

        #region IAdapter Members
        /// <summary>
        /// Retourne le type de produit
        /// </summary>
        public string ProxyType
        {
            get { return ProxyTypeName; }
        }

        /// <summary>
        /// retourn le nom pour la boîte de dialogue
        /// </summary>
        public string ProductDescription
        {
            get
            {
                return "Sage X3 Adapter";
            }
        }

        /// <summary>
        /// Retournsla version du produit
        /// </summary>
        public string ProductVersion
        {
            get
            {
                return "1.0.0.0";
            }
        }

        public string LicenceModuleName
        {
            get { return "QuaviTia.MMD.MTDBridgeUtility.EnterpriseManagement"; }
        }

        public IEnumerable<AvailableCompany> GetAvailableCompanies()
        {
            string User = "";
            List<AvailableCompany> CompanyList = new List<AvailableCompany>();
            webServicesX3Connect = new WebServicesX3();

            X3SignatureForm logonForm;
            DialogResult result;
            Context context;
            do
            {
                // Each pass rebuilds the dialog with the last context name, the last user and the
                // first entry of the connection's lastMessages, so the dialog receives the message
                // left by the previous attempt.
                logonForm = new X3SignatureForm(DefaultX3Application, User, webServicesX3Connect.lastMessages[0].message);
                logonForm.Activate();
                result = logonForm.ShowDialog();
                // Any result other than OK leaves the loop and returns the still empty list
                // without listing any company.
                if (result == DialogResult.OK)
                {
                    context = logonForm.GetSelectedContext();
                    DefaultX3Application = context.Name;
                    User = logonForm.GetUser();
                    // The connection is reinitialised with the chosen context's URL, alias and
                    // language before the loop condition calls testConnection; only the password
                    // is not carried to the next pass.
                    webServicesX3Connect.InitwebServicesX3(context.WebServiceUrl, User, logonForm.GetPassword(), context.alias, context.language);
                }
                else
                    return CompanyList;
            } while (!webServicesX3Connect.testConnection());
            Companie companies = new Companie(webServicesX3Connect);
            AvailableCompany company;
            // Each company becomes an entry named "code - name" whose Identifier is the code, e.g.
            // code FR1 and name Paris give "FR1 - Paris".
            foreach (Companie companie in companies.getListCompnies(""))
            {
                company = new AvailableCompany { CompanyName = companie.code + " - " + companie.name, Identifier = companie.code };
                CompanyList.Add(company);
            }
            return CompanyList;
        }

        public CompanyVATPeriods GetCompanyVATPeriods(AvailableCompany availableCompany)
        {
            string company = availableCompany.Identifier.ToString();
            var sageCompany = new Companie(company, webServicesX3Connect);
            // The Identifier set in GetAvailableCompanies is the company code used here to build
            // the Companie that supplies the name, VAT number and period list.
            return new CompanyVATPeriods() { CompanyName = sageCompany.name, AvailableCompany = availableCompany, TaxRegistrationNumber = sageCompany.vatNumber, VATPeriods = sageCompany.getListPeriod() };
        }

        public CompanyVATReturnBoxes GetCompanyVATReturn(AvailableCompany availableCompany, VATPeriod vatPeriod)
        {
            return CreateVATReturn(availableCompany, vatPeriod);

        }

        private CompanyVATReturnBoxes CreateVATReturn(AvailableCompany company, VATPeriod period)
        {
            var sageCompany = new Companie(company.Identifier.ToString(), webServicesX3Connect);
            return sageCompany.getVatForm(period);
        }




        /// <summary>
        /// Records the submission result in X3 through MajSubmission and logs the outcome with the
        /// X3 errors when the update fails.
        /// </summary>
        public void SetSubmissionResponse(AvailableCompany availableCompany, VATPeriod vatPeriod, SubmissionResponse submissionResponse)
        {
            var sageCompany = new Companie(availableCompany.Identifier.ToString(), webServicesX3Connect);
            string error = "Sage X3 error Update  ";
            bool updated = sageCompany.MajSubmission(vatPeriod, submissionResponse);
            if (updated)
            {   
                error = "Sage X3 has been update with Response ";
            }
            else
            {
                error = "Sage X3 : " + sageCompany.GetErrors();
            }
            _logger.Debug("SetSubmissionResponse, status " + submissionResponse.OnlineSubmissionStatus.ToString() + "\n" + error);
            // On Success no update is sent, so only another status can fail to be recorded.
            if (!updated && submissionResponse.OnlineSubmissionStatus != SubmissionResponse.Status.Successful)
                throw new System.InvalidOperationException(error);
        }

        public void Close()
        {
            _logger.Debug("Close()");
        }

        public void Close(AvailableCompany company)
        {
            _logger.Debug("Close(AvailableCompany)");
        }

        /// <summary>
        /// Only the exact string "1.00" gives 0; any other version, including null, gives -1.
        /// </summary>
        public int LicenceCompareVersion(string licenceVersion)
        {
            var result = -1;

            switch (licenceVersion)
            {
                case "1.00":
                    result = 0;
                    break;
            }

            return result;
        }
        #endregion
    }
}
