namespace LanreMex.Cyralia
{
    using System;
    using System.Collections.Generic;
    using System.ComponentModel.Composition;
    using System.Diagnostics;
    using System.Reflection;
    using System.Windows.Forms;

    using LanreMex.Interfaces;
    using LanreMex.Cyralia.ReflectedClasses;
    using Application = LanreMex.Cyralia.ReflectedClasses.Application;

    // Import Interfaces into this Namespace
    using AvailableCompany = LanreMex.Interfaces.AvailableCompany;
    using CompanyVATPeriods = LanreMex.Interfaces.CompanyVATPeriods;
    using CompanyVATReturnBoxes = LanreMex.Interfaces.CompanyVATReturnBoxes;
    using VATPeriod = LanreMex.Interfaces.VATPeriod;

    /// <summary>
    /// An implementation of IAdapter specific to Sage 200
    /// </summary>
    [InheritedExport]
    public class Adapter : IAdapter
    {
        // Version numbers as reported by the system.  In the registry file but Va200Selector which is the install for 
        // 2016 is using 19.00.00 however this is the correct version for 2016 so we will support both.
        // Sage 200 2017.02 64 - Version reported by app = 20.00.13 
        // Sage 200 2017.02 32 - Version reported by app = 19.00.19
        private const int Ver201702 = 200013;

        // Sage 200 2016 32 - Version reported by app = 19.00.00 / 19.00.14 
        private const int Ver2016 = 190000;

        // Sage 200 2015 64 - Version reported by app = 18.00.01 / 18.00.22  / 18.00.24 / 18.00.26
        private const int Ver2015 = 180000;

        // Sage 200 2011 64 - Version reported by app = 16.00.01 / 16.00.14 
        private const int Ver2011 = 160000;

        // Sage 200v7.0.1
        private const int Ver2010 = 140000;

        /// <summary>
        /// Codes for releases before 2011 are used only by the "2010.00" licence check, which
        /// accepts anything from 130000 up to but not including 160000.
        /// </summary>
        private const int Ver2009 = 130000;

        #region "Member Variables"

        private static readonly Logger _logger = Logger.CreateLogger(typeof(Adapter));

        /// <summary>
        /// Maps a licence version string to the packed product number it is compared against. It is
        /// filled once by the static constructor and only read afterwards.
        /// </summary>
        private static Dictionary<string, int> _versions = null;

        #endregion

        #region Constructors and Destructor

        /// <summary>
        /// Static constructor
        /// </summary>
        static Adapter()
        {
            // Note:  _versions must be initialised before main constructor is run
            _versions = new Dictionary<string, int>();
            // Keys must match the licence string exactly, since lookup is a plain dictionary
            // match. "2010.00" is deliberately absent because LicenceCompareVersion tests it
            // separately as a range.
            _versions.Add("2017.02", Ver201702);
            _versions.Add("2016.00", Ver2016);
            _versions.Add("2015.00", Ver2015);
            // The key "1.00" maps to the 2011 code, so a licence string of "1.00" is compared
            // against 160000.
            _versions.Add("1.00", Ver2011);
        }
        #endregion

        #region Properties

        /// <summary>
        /// Gets an internal identifier for the type of accounting system (this can be used where conditional logic is 
        /// used to make a specific adapter)
        /// </summary>
        public string ProxyType
        {
            get
            {
                return "Sage 200";
            }
        }

        /// <summary>
        /// Gets a string representing type of accounting system to inform the user of what is currently loaded
        /// </summary>
        public string ProductDescription
        {
            get
            {
                // Add on the installation type
                string name = string.Empty;
                // The tracking configuration may be null, in which case the description is just
                // "Sage 200" with no installation type and no trailing space.
                AnalyticsTrackingConfig config = SAAClientAPI.GetTrackingConfiguration();
                if (config != null)
                {
                    name = " " + config.InstallationType;
                }

                return "Sage 200" + name;
            }
        }

        /// <summary>
        /// Gets a string of the product version or an empty string if not known
        /// </summary>
        public string ProductVersion
        {
            get
            {
                return Application.Instance.VersionString;
            }
        } 

        /// <summary>
        /// Gets the licence module name for this product
        /// </summary>
        public string LicenceModuleName
        {
            get
            {
                return "QuaviTia.MMD.MTDBridgeUtility.200";
            }
        }

        #endregion

        #region Public Methods

        /// <summary>
        /// Gets a list of available companies
        /// </summary>
        /// <remarks>This code must only read the list of availble companies WITHOUT selecting a company</remarks>
        /// <returns>A list of companies that are available to select</returns>
        public IEnumerable<AvailableCompany> GetAvailableCompanies()
        {
            List<AvailableCompany> availableCompanies = new List<AvailableCompany>();
            try
            {
                // Get list of available companies
                Application app = Application.Instance;
                // If Connect returns false, the result is an empty list rather than an exception.
                if (app.Connect())
                {
                    foreach (Company company in app.Companies)
                    {
                        // Only name and number are read here, so listing companies never changes
                        // the active company.
                        AvailableCompany ac = new AvailableCompany
                        {
                            CompanyName = company.Name,
                            Identifier = company.Number
                        };
                        availableCompanies.Add(ac);
                    }
                }
            }
            catch (Exception ex)
            {
                // HandleException rethrows everything except a cancelled sign-in. In that case the
                // companies gathered so far are returned.
                this.HandleException(ex, "GetAvailableCompanies");
            }

            return availableCompanies;
        }

        /// <summary>
        /// Gets a list of VAT periods for the given company
        /// </summary>
        /// <returns>A list of VAT periods</returns>
        public CompanyVATPeriods GetCompanyVATPeriods(AvailableCompany availableCompany)
        {
            // Built before the try block, so a swallowed exception still returns a non-null
            // object, possibly with no periods or company name.
            CompanyVATPeriods companyVatPeriods = new CompanyVATPeriods();
            try
            {
                // Set the active company 
                this.SetActiveCompany(availableCompany);

                // The company must be made active first, because the period and company-detail
                // queries below run against the active company.
                List<VATPeriod> vatPeriods = new List<VATPeriod>();
                CompanyDetail comp = null;
                BaseTypeProxy periodProxy = TaxAccountPeriod.FetchProxy();
                EntityCollection taxPeriods = periodProxy.CreateCollection();

                // Set the Max record filter to 4 records, TaxAccountPeriod.
                taxPeriods.Max = 4;

                // Set the filter to pick up records with a status ID of 0
                taxPeriods.Filters.Add(new Filter("StatusID", 0));

                // Set a default sort on EndDate descending
                taxPeriods.Sorts.Add(new Sort("EndDate", false));

                // Periods come back newest first: at most four, and only those whose StatusID is
                // 0.
                foreach (TaxAccountPeriod taxPeriod in taxPeriods)
                {
                    VATPeriod vat = new VATPeriod();
                    vat.Identifier = taxPeriod.ID;
                    vat.StartDate = taxPeriod.StartDate;
                    vat.EndDate = taxPeriod.EndDate;
                    // A period counts as submitted only when it was sent online and its stored
                    // status is 0. SetSubmissionResponse writes 0 on success and 1 on failure.
                    vat.IsSubmitted = taxPeriod.OnlineSubmission && taxPeriod.OnlineSubmissionStatus == 0;
                    vatPeriods.Add(vat);
                }

                BaseTypeProxy proxy = CompanyDetail.FetchProxy();
                // Company details are read from record ID 1. If nothing is found there, the name
                // and VAT number stay unset.
                comp = (CompanyDetail)proxy.FetchItem(1);

                companyVatPeriods.AvailableCompany = availableCompany;
                if (comp != null)
                {
                    companyVatPeriods.CompanyName = comp.Name;
                    companyVatPeriods.TaxRegistrationNumber = comp.TaxRegistrationNumber;
                }

                companyVatPeriods.VATPeriods = vatPeriods;
            }

            catch (Exception ex)
            {
                this.HandleException(ex, "GetCompanyVATPeriods");
            }

            return companyVatPeriods;
        }

        /// <summary>
        /// Gets the VAT return for the given company
        /// </summary>
        /// <param name="availableCompany">The company to open and return the data for</param>
        /// <param name="vatPeriod">The VAT period</param>
        /// <returns>The VAT return data</returns>
        public CompanyVATReturnBoxes GetCompanyVATReturn(AvailableCompany availableCompany, VATPeriod vatPeriod)
        {
            // As with the periods, this object is returned even if building the return fails. In
            // that case its box values stay at their defaults.
            CompanyVATReturnBoxes companyVatReturnBoxes = new CompanyVATReturnBoxes();
            try
            {
                this.SetActiveCompany(availableCompany);

                // Fetch the TaxAccountPeriod for the given ID
                TaxAccountPeriod taxAccountPeriod = null;

                BaseTypeProxy proxy = TaxAccountPeriod.FetchProxy();
                // The identifier is cast to long for the lookup. If no record matches, the "as"
                // cast gives null, and null is what gets passed to BuildVATReturn.
                taxAccountPeriod = proxy.FetchItem((long)vatPeriod.Identifier) as TaxAccountPeriod;

                // Call the build VAT Return method
                VATReturn vatReturn = null;
                BaseTypeProxy vatReturnProxy = VATReturn.FetchProxy();
                vatReturn = vatReturnProxy.CreateItem() as VATReturn;

                // BuildVATReturn must run before the boxes are read, because it fills them from
                // the chosen period.
                vatReturn.BuildVATReturn(taxAccountPeriod);

                // Populate the return with the boxes and annotations
                if (vatReturn != null)
                {
                    companyVatReturnBoxes.Box1 = vatReturn.Box1;
                    companyVatReturnBoxes.Box2 = vatReturn.Box2;
                    companyVatReturnBoxes.Box3 = vatReturn.Box3;
                    companyVatReturnBoxes.Box4 = vatReturn.Box4;
                    companyVatReturnBoxes.Box5 = vatReturn.Box5;
                    companyVatReturnBoxes.Box6 = vatReturn.Box6;
                    companyVatReturnBoxes.Box7 = vatReturn.Box7;
                    companyVatReturnBoxes.Box8 = vatReturn.Box8;
                    companyVatReturnBoxes.Box9 = vatReturn.Box9;
                }
            }
            catch (Exception ex)
            {
                this.HandleException(ex, "GetCompanyVATReturn");
            }

            return companyVatReturnBoxes;
        }

        /// <summary>
        /// Logs the error, then either swallows it (a cancelled sign-in), wraps it in
        /// AdapterException (a Sage accounting error or a type-initialisation failure), or rethrows
        /// it.
        /// </summary>
        protected void HandleException(Exception ex, string method)
        {
            // Check if we have a reflection exception 
            TargetInvocationException tie = ex as TargetInvocationException;
            // Reflection calls wrap the real error in TargetInvocationException, so the inner
            // exception is unwrapped recursively before it is classified. Only the innermost
            // exception gets logged.
            if (tie != null && tie.InnerException != null)
            {                
                // If we do then unwrap and retry
                this.HandleException(tie.InnerException, method);
                return;
            }

            _logger.Error(method + ", error: " + ex.ToString());

            // Get the type of exception being thrown
            Type exceptionType = ex.GetType();

            // If the exception is user triggered, then it just needs to be ignored
            if (string.Compare(ex.GetType().FullName, "Sage.Common.IdentityProvider.AuthenticationCancelException", StringComparison.InvariantCultureIgnoreCase) == 0)
            {
                return;
            }

            // Convert any Sage exceptions into AdapterException instances
            if (IsDerivedFromSageAccountingException(exceptionType))
            {
                throw new AdapterException(ex);
            }

            if (ex is TypeInitializationException)
            {
                // A failing static constructor, for example in a reflected wrapper, is reported
                // with its inner cause.
                throw new AdapterException("Failed to initialise Sage 200.", ex.InnerException);
            } 
            // This resets the stack trace of the rethrown exception.
            throw ex;
        }

        /// <summary>
        /// Check if an type derived from SageAccountingException
        /// </summary>
        /// <param name="type">The type to check</param>
        /// <returns>True if the type derives from SageAccountingException</returns>
        private static bool IsDerivedFromSageAccountingException(Type type)
        {
            bool ret = false;
            if (type != null)
            {
                if (string.Compare(type.FullName, "Sage.Accounting.Exceptions.SageAccountingException") == 0)
                {
                    ret = true;
                } 
                else
                {
                    type = type.BaseType;
                    ret = IsDerivedFromSageAccountingException(type);
                }
            }
            return ret;
        }

        /// <summary>
        /// Matches on company number. If no company matches, the active company stays as it was and
        /// the calls that follow work on that company.
        /// </summary>
        private void SetActiveCompany(AvailableCompany setCompany)
        {
            Application sageApp = Application.Instance;
            foreach (Company company in sageApp.Companies)
            {
                if (company.Number == (int)setCompany.Identifier)
                {
                    sageApp.ActiveCompany = company;
                    break;
                }
            }
        }

        /// <summary>
        /// Records the submission response against the given VAT period 
        /// </summary>
        /// <param name="availableCompany">The available company</param>
        /// <param name="vatPeriod">The VAT period</param>
        /// <param name="submissionResponse">The submission response</param>
        public void SetSubmissionResponse(AvailableCompany availableCompany, VATPeriod vatPeriod, SubmissionResponse submissionResponse)
        {
            try
            {
                this.SetActiveCompany(availableCompany);

                // Fetch the TaxAccountPeriod for the given ID
                TaxAccountPeriod taxAccountPeriod = null;

                BaseTypeProxy proxy = TaxAccountPeriod.FetchProxy();
                // The period is reloaded from the database, so the update below starts from the
                // stored record.
                taxAccountPeriod = proxy.FetchItem((long)vatPeriod.Identifier) as TaxAccountPeriod;

                // The period is marked as sent online whatever the outcome. Any status not listed
                // leaves OnlineSubmissionStatus unchanged.
                taxAccountPeriod.OnlineSubmission = true;

                switch (submissionResponse.OnlineSubmissionStatus)
                {
                    case SubmissionResponse.Status.Successful:
                        // Status 0 means success, which is the value GetCompanyVATPeriods reads as
                        // submitted.
                        taxAccountPeriod.OnlineSubmissionStatus = 0;
                        taxAccountPeriod.ChargeRefNumber = submissionResponse.ChargeRefNumber;
                        taxAccountPeriod.FormBundleNumber = submissionResponse.FormBundleNumber;
                        taxAccountPeriod.PaymentIndicator = submissionResponse.PaymentIndicator;
                        taxAccountPeriod.ProcessingDateTime = submissionResponse.ProcessingDateTime;
                        break;
                    case SubmissionResponse.Status.Failed:
                    case SubmissionResponse.Status.Unknown:
                        taxAccountPeriod.OnlineSubmissionStatus = 1;
                        break;
                }

                // Update is the point where the changes are written. Nothing is saved if any step
                // above throws.
                taxAccountPeriod.Update();
            }
            catch (Exception ex)
            {
                this.HandleException(ex, "SetSubmissionResponse");
            }
        }

        /// <summary>
        /// Close down the interface
        /// </summary>
        /// <remarks>
        /// It is now required to destroy the DLL instance therefore this method should shutdown the third-party DLL 
        /// entirely
        /// </remarks>
        public void Close()
        {
            _logger.Debug("Close()");

            try
            {
                // Disconnects the shared Application instance, which also affects any other users
                // of this adapter.
                Application app = Application.Instance;
                app.Disconnect();
            }
            catch (Exception ex)
            {
                // The error is logged under the name "GetAvailableCompanies".
                this.HandleException(ex, "GetAvailableCompanies");
            }
        }

        /// <summary>
        /// Close down
        /// </summary>
        public void Close(AvailableCompany company)
        {
            // Only logs; nothing is closed for an individual company.
            _logger.Debug("Close(AvailableCompany)");
        }

        /// <summary>
        /// Compare licence version with product using full licence string.
        /// </summary>
        /// <param name="licenceVersion">The licence string.</param>
        /// <returns>The compare value.</returns>
        public int LicenceCompareVersion(string licenceVersion)
        {
            // The result is -1 (not supported) whenever the licence string is unknown or an error
            // is swallowed.
            int ret = -1;
            try
            {
                // Convert product to decimal.
                Version ver = Application.Instance.Version;

                // The major versions of SPA differ by only 1 so need to have precision
                int sageVersionNumber = (ver.Major * 100 * 100) + (ver.Minor * 100) + ver.Build;

                int licenceNumber = 0;

                _logger.Info("LicenceCompareVersion, licence string=" + licenceVersion + ",  product=" + sageVersionNumber);

                // Lookup product and retrieve corresponding version number.
                if (licenceVersion == "2010.00")
                {
                    ret = ((sageVersionNumber >= Ver2009) && (sageVersionNumber < Ver2011)) ? 0 : -1;
                }
                else if (_versions.TryGetValue(licenceVersion, out licenceNumber))
                {
                    // Zero or above means the installed product is at least the licensed version.
                    // For example, product 180026 against "2015.00" gives 180026 - 180000 = 26.
                    ret = sageVersionNumber - licenceNumber;

                    _logger.Info(
                        "LicenceCompareVersion, licence number=" + licenceNumber + ",  product=" + sageVersionNumber
                        + ", compare=" + ret);
                }
                else
                {
                    ret = -1;
                }
            }
            catch (Exception ex)
            {
                this.HandleException(ex, "LicenceCompareVersion");
            }

            return ret;
        }

        #endregion
    }
}
