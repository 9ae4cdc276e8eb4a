/*
 * Plain data holder that XmlSerializer fills from the decrypted submission file, whose values the
 * adapter copies into company, period and box results.
 */
using System;

namespace LanreMex.Calteza
{
    public class TaxReturn
    {
        /// <summary>
        /// The name of the company.
        /// </summary>
        /// <value>The name of the company.</value>
        public String CompanyName { get; set; }

        /// <summary>
        /// The registered tax number of the company.
        /// </summary>
        public String TaxRegistrationNumber { get; set; }
        /// <summary>
        /// Product, Version and ServicePack form the product description; the trimmed Version also
        /// drives the licence check.
        /// </summary>
        public String Product { get; set; }
        public String Version { get; set; }
        public String ServicePack { get; set; }
        
        /// <summary>
        /// Dates start at DateTime.MinValue, so an element missing from the file leaves that value.
        /// </summary>
        private DateTime _startDate = DateTime.MinValue;
        private DateTime _endDate = DateTime.MinValue;
        public DateTime StartDate { get { return _startDate; } set { _startDate = value; } }
        public DateTime EndDate { get { return _endDate; } set { _endDate = value; } }
        /// <summary>
        /// Each box is copied unchanged into the matching return box.
        /// </summary>
        public Decimal Box1 { get; set; }
        public Decimal Box2 { get; set; }
        public Decimal Box3 { get; set; }
        public Decimal Box4 { get; set; }
        public Decimal Box5 { get; set; }
        public Decimal Box6 { get; set; }
        public Decimal Box7 { get; set; }
        public Decimal Box8 { get; set; }
        public Decimal Box9 { get; set; }

    }
}
