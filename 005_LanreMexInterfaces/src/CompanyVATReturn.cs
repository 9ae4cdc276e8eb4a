using System;
using System.Xml.Serialization;

namespace LanreMex.Interfaces
{
    /// <summary>
    /// One company's VAT return for one period, carrying its adapter and source details.
    /// </summary>
    public class CompanyVATReturn
    {
        #region "Public Methods"
       
        /// <summary>
        /// This method calls all of the properties in each object too, to create a new VATReturn.
        /// </summary>
        public void Populate(IAdapter adapter, AvailableCompany availableCompany, CompanyVATPeriods periods, VATPeriod period, CompanyVATReturnBoxes vatReturnBoxes)
        {
            Adapter = adapter;
            // if the adapter isn't null set the values from it.
            if (adapter != null)
            {
                ProxyType = adapter.ProxyType;
                ProductDescription = adapter.ProductDescription;
                ProductVersion = adapter.ProductVersion;
            }
            AvailableCompany = availableCompany;
            VATPeriod = period;
            // if the VATPeriod isn't null set the values from it.
            if (period != null)
            {
                StartDate = period.StartDate;
                EndDate = period.EndDate;
            }
            // if the periods ins't null set the values from it.
            if (periods != null)
            {
                CompanyName = periods.CompanyName;
                TaxRegistrationNumber = periods.TaxRegistrationNumber;
            }
            // if our vatReturnBoxes class isn't null set each of our VATReturnBoxes.
            if (vatReturnBoxes != null)
            {
                Box1 = vatReturnBoxes.Box1;
                Box2 = vatReturnBoxes.Box2;
                Box3 = vatReturnBoxes.Box3;
                Box4 = vatReturnBoxes.Box4;
                Box5 = vatReturnBoxes.Box5;
                Box6 = vatReturnBoxes.Box6;
                Box7 = vatReturnBoxes.Box7;
                Box8 = vatReturnBoxes.Box8;
                Box9 = vatReturnBoxes.Box9;
            }
        }
        public decimal Box1 { get; set; }

        public decimal Box2 { get; set; }

        public decimal Box3 { get; set; }

        public decimal Box4 { get; set; }

        public decimal Box5 { get; set; }

        public decimal Box6 { get; set; }

        public decimal Box7 { get; set; }

        public decimal Box8 { get; set; }

        public decimal Box9 { get; set; }
        #endregion "Public Methods"

        #region "Public Properties"

        /// <summary>
        /// Adapater implementing the IAdapter interface
        /// </summary>
        [XmlIgnore]
        public IAdapter Adapter { get; set; }

        /// <summary>
        /// Type of adapter for example UT
        /// </summary>
        public string ProxyType { get; set; }

        /// <summary>
        /// Example UT
        /// </summary>        
        public string ProductDescription { get; set; }

        /// <summary>
        /// Version of API
        /// </summary>
        public string ProductVersion { get; set; }

        /// <summary>
        /// A company which is present in the Sage Bridge The Application
        /// </summary>
        public AvailableCompany AvailableCompany { get; set; }

        /// <summary>
        /// The VAT Period which the return goes with
        /// </summary>
        public VATPeriod VATPeriod { get; set; }

        /// <summary>
        /// Name of the company the VAT return is for
        /// </summary>
        public string CompanyName { get; set; }

        /// <summary>
        /// The ABN of the company
        /// </summary>
        public string TaxRegistrationNumber { get; set; }

        /// <summary>
        /// Start date of the VAT return 
        /// </summary>
        public DateTime StartDate { get; set; }

        /// <summary>
        /// End date of the VAT return
        /// </summary>
        public DateTime EndDate { get; set; }

        #endregion "Public Properties"
    }
}
