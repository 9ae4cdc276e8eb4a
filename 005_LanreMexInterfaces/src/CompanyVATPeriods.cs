using System.Collections.Generic;
using System.Xml.Serialization;

namespace LanreMex.Interfaces
{
    /// <summary>
    /// Groups a company's identity with its VAT periods.
    /// </summary>
    public class CompanyVATPeriods
    {
        #region "Public Properties"
        public string CompanyName { get; set; }
        
        public AvailableCompany AvailableCompany { get; set; }
        
        public string TaxRegistrationNumber { get; set; }

        /// <summary>
        /// List of VATPeriods the company is allocated on HMRC.
        /// </summary>
        public IEnumerable<VATPeriod> VATPeriods { get; set; }
        #endregion "Public Properties"
    }
}
