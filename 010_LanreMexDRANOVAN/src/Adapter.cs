using System.Collections.Generic;
using System.Linq;
using System.ComponentModel.Composition;
using System.Diagnostics;
using LanreMex.Interfaces;

namespace LanreMex.DRANOVAN
{
    /// <summary>
    /// This is the DRANOVAN Accounts proxy.
    /// It's complicated by the fact that there are multiple versions of DRANOVAN Accounts, with differing directory structures.
    /// </summary>
    [InheritedExport]
    public class Adapter : IAdapter
    {
        /// <summary>
        /// These values are reported to the host unchanged, and ProductDataVersion doubles as the
        /// minimum data version that companies are checked against.
        /// </summary>
        private const string ProxyTypeName = "DRANOVANBooks";
        private const string ProductDescriptionText = "DRANOVANBooks Accounts";
        private const string ProductDataVersion = "6.26";
        /// <summary>
        /// This string is parsed as a dotted version number in the version check.
        /// </summary>
        internal const string MinimumDataVersion = ProductDataVersion;

        private readonly Logger _logger = Logger.CreateLogger("LanreMex.DRANOVAN.Adapter");
        private readonly IDranovanCompanies _dranovanCompanies;
        private readonly IAvailableCompanies _availableCompanies;

        public Adapter()
        {
            _dranovanCompanies = new DranovanCompanies(_logger);
            _availableCompanies = new AvailableCompanies(_dranovanCompanies, _logger);
        }

        /// <summary>
        /// Tell the caller what proxy type we are.
        /// </summary>
        public string ProxyType => ProxyTypeName;

        public string ProductDescription => ProductDescriptionText;

        public string ProductVersion => ProductDataVersion;

        public string LicenceModuleName => "QuaviTia.MMD.MTDBridgeUtility.DRANOVAN";

        /// <summary>
        /// Return the companies available in this proxy.
        /// Loads them on each call.
        /// </summary>
        /// <returns></returns>
        public IEnumerable<AvailableCompany> GetAvailableCompanies()
        {
            // Load the companies, the host will call this function repeatedly
            _availableCompanies.Load();
            // Sort the companies.
            return _availableCompanies.GetCompanies()
                                      .OrderBy(c => c.CompanyName);
        }

        /// <summary>
        /// Return a company's VAT periods.
        /// </summary>
        /// <param name="availableCompany"></param>
        /// <returns></returns>
        public CompanyVATPeriods GetCompanyVATPeriods(AvailableCompany availableCompany)
        {
            // Companies are checked against the list built by the last Load, so a company not
            // found by the most recent load gets null here even if its data still exists.
            if (!_availableCompanies.CompanyExists(availableCompany))
            {
                return null;
            }

            // The identifier holds the data directory path that Load stored, so it is passed
            // straight back as the path to open.
            var company = _dranovanCompanies.GetCompany(availableCompany.Identifier.ToString());
            if (company == null)
            {
                return null;
            }

            // Each of these calls opens and closes its own data file; a read failure in the VAT
            // number comes back as an empty string rather than an exception.
            var vatNumber = company.GetVatNumber();
            var vatPeriods = company.ReadAvailableVatPeriods();

            var result = new CompanyVATPeriods
                             {
                                 CompanyName = availableCompany.CompanyName,
                                 AvailableCompany = availableCompany,
                                 TaxRegistrationNumber = vatNumber,
                                 VATPeriods = vatPeriods
                             };

            return result;
        }

        /// <summary>
        /// Return a company's VAT return for a period.
        /// Return null in event of a problem.
        /// </summary>
        /// <param name="availableCompany"></param>
        /// <param name="vatPeriod"></param>
        /// <returns></returns>
        public CompanyVATReturnBoxes GetCompanyVATReturn(AvailableCompany availableCompany, VATPeriod vatPeriod)
        {
            // Null covers both an unknown company and a null period; a known company and period
            // with no matching return give an empty box set instead.
            CompanyVATReturnBoxes result = null;

            if (_availableCompanies.CompanyExists(availableCompany))
            {
                var company = _dranovanCompanies.GetCompany(availableCompany.Identifier.ToString());
                if (company != null)
                {
                    result = company.GetVatReturn(vatPeriod);
                }
            }

            return result;
        }

        /// <summary>
        /// Handle the submission response.
        /// Currently just log it.
        /// </summary>
        /// <param name="availableCompany"></param>
        /// <param name="vatPeriod"></param>
        /// <param name="submissionResponse"></param>
        public void SetSubmissionResponse(AvailableCompany availableCompany, VATPeriod vatPeriod,
                                          SubmissionResponse submissionResponse)
        {
            // Only the status is logged; the company and period arguments are not used.
            _logger.Debug("SetSubmissionResponse, status " + submissionResponse.OnlineSubmissionStatus);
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
        /// Return 0 to say we are the same as the bridge code.
        /// This is internal code.
        /// </summary>
        /// <param name="licenceVersion"></param>
        /// <returns></returns>
        public int LicenceCompareVersion(string licenceVersion)
        {
            // Zero is returned whatever licence version is passed in.
            return 0;
        }
    }
}
