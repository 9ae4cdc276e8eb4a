/*
 * Combines several CompanyVATReturn objects into one return. AddVATReturn and RemoveVATReturn
 * maintain the list and recompute each combined box as the sum of that box across all returns. The
 * first return added fills in any name, tax number or dates that are still blank.
 * SqlDateTime.MinValue serves as the "no date" marker throughout. Boxes 6 to 9 are also kept
 * truncated to whole numbers, and only the truncated forms are written to XML. The two Validate
 * methods return empty text when the header is complete and consistent, and a user message
 * otherwise.
 */
using System;
using System.Data.SqlTypes;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Serialization;

namespace LanreMex.Interfaces
{
    public class CombinedVATReturn
    {
        #region "Constructor"

        public CombinedVATReturn()
        {
            // SqlDateTime.MinValue (1 January 1753) marks an unset date. AddVATReturn,
            // ValidateMandatoryFields and ResetValues all compare against this same value, so
            // changing it here means changing it in each of those places.
            _startDate = System.Data.SqlTypes.SqlDateTime.MinValue.Value;
            _endDate = System.Data.SqlTypes.SqlDateTime.MinValue.Value;
            _submissionId = string.Empty;
            _companyVATReturns = new List<CompanyVATReturn>();
        }

        #endregion "Constructor"

        #region "Fields"
        private DateTime _startDate;
        private DateTime _endDate;
        private string _submissionId;

        /// <summary>
        /// CompanyVATReturns exposes this list directly. Items added through that property are not
        /// summed until the next AddVATReturn or RemoveVATReturn call.
        /// </summary>
        private List<CompanyVATReturn> _companyVATReturns;
        #endregion "Fields"

        #region "Properties"

        public List<CompanyVATReturn> CompanyVATReturns
        {
            get
            {
                return _companyVATReturns;
            }
        }

        public string SubmissionId
        {
            get
            {
                // The GUID is generated on first read and then kept, so repeated reads return the
                // same ID. Setting it to null or empty, as ResetValues does, makes the next read
                // generate a fresh one.
                if (string.IsNullOrEmpty(_submissionId))
                {
                    _submissionId = Guid.NewGuid().ToString();
                }
                return _submissionId;
            }
            set
            {
                _submissionId = value;
            }
        }

        public string CompanyName { get; set; }
        public string TaxRegistrationNumber { get; set; }
        public DateTime StartDate
        {
            get
            {
                return _startDate;
            }
            set
            {
                _startDate = value;
            }

        }
        public DateTime EndDate
        {
            get
            {
                return _endDate;
            }
            set
            {
                _endDate = value;
            }
        }

        /// <summary>
        /// Boxes 1 to 5 hold plain sums of the matching boxes of the listed returns and are set by
        /// CalculateValues.
        /// </summary>
        public decimal CombinedBox1 { get; set; }
        public decimal CombinedBox2 { get; set; }
        public decimal CombinedBox3 { get; set; }
        public decimal CombinedBox4 { get; set; }
        public decimal CombinedBox5 { get; set; }
        
        /// <summary>
        /// The exact sums of boxes 6 to 9 are excluded from XML. The serialized form carries the
        /// truncated properties below instead.
        /// </summary>
        [XmlIgnore]
        public decimal CombinedBox6 { get; set; }

        [XmlIgnore]
        public decimal CombinedBox7 { get; set; }

        [XmlIgnore]
        public decimal CombinedBox8 { get; set; }

        [XmlIgnore]
        public decimal CombinedBox9 { get; set; }

        /// <summary>
        /// Math.Truncate drops the fraction toward zero, so 1234.99 becomes 1234 and -10.5 becomes
        /// -10.
        /// </summary>
        public decimal CombinedBox6Truncated { get; set; }
        public decimal CombinedBox7Truncated { get; set; }
        public decimal CombinedBox8Truncated { get; set; }
        public decimal CombinedBox9Truncated { get; set; }
        

        #endregion "Properties"

        public void AddVATReturn(CompanyVATReturn vatReturn)
        {
            _companyVATReturns.Add(vatReturn);

            // Header fields are copied only for the first return, and only where they are still
            // blank or at the marker date, so values set before adding are kept. For example, if
            // StartDate was already set, the first return supplies only its EndDate, plus its name
            // and tax number where those are empty.
            if (_companyVATReturns.Count == 1)
            {
                if (string.IsNullOrEmpty(CompanyName))
                {
                    CompanyName = vatReturn.CompanyName;
                }
                if (string.IsNullOrEmpty(TaxRegistrationNumber))
                {
                    TaxRegistrationNumber = vatReturn.TaxRegistrationNumber;
                }
                // if we don't have a start date then populate our start date with the vatReturns start date
                if (System.Data.SqlTypes.SqlDateTime.MinValue.Value == StartDate)
                {
                    StartDate = vatReturn.StartDate;
                }
                // if we don't have an end date then populate our end date with the vatReturns end date
                if (System.Data.SqlTypes.SqlDateTime.MinValue.Value == EndDate)
                {
                    EndDate = vatReturn.EndDate;
                }
            }

            // All sums are recomputed over the whole list after each add, so the combined boxes
            // include this return.
            CalculateValues();
        }

        public void RemoveVATReturn(CompanyVATReturn vatReturn)
        {
            // Removing a return that is not in the list changes nothing. When the last return
            // goes, the header is cleared first; the recalculation then yields zero for every box,
            // because Sum over an empty sequence is 0.
            if (_companyVATReturns.Contains(vatReturn))
            {
                _companyVATReturns.Remove(vatReturn);
                if (_companyVATReturns.Count == 0)
                {
                    ResetValues();
                }
                CalculateValues();
            }
        }

        private void CalculateValues()
        {
            // Each box is summed separately. For example, two returns with Box1 of 100.50 and
            // 20.25 give CombinedBox1 of 120.75.
            CombinedBox1 = CompanyVATReturns.Select(x => x.Box1).Sum();
            CombinedBox2 = CompanyVATReturns.Select(x => x.Box2).Sum();
            CombinedBox3 = CompanyVATReturns.Select(x => x.Box3).Sum();
            CombinedBox4 = CompanyVATReturns.Select(x => x.Box4).Sum();
            CombinedBox5 = CompanyVATReturns.Select(x => x.Box5).Sum();
            CombinedBox6 = CompanyVATReturns.Select(x => x.Box6).Sum();
            CombinedBox6Truncated = Math.Truncate(CombinedBox6);
            CombinedBox7 = CompanyVATReturns.Select(x => x.Box7).Sum();
            CombinedBox7Truncated = Math.Truncate(CombinedBox7);
            CombinedBox8 = CompanyVATReturns.Select(x => x.Box8).Sum();
            CombinedBox8Truncated = Math.Truncate(CombinedBox8);
            CombinedBox9 = CompanyVATReturns.Select(x => x.Box9).Sum();
            CombinedBox9Truncated = Math.Truncate(CombinedBox9);
        }

        /// <summary>
        ///  This method checks to see if the mandatory fields have a value to allow submission to HMRC. If none are empty then
        ///  string.Empty is returned.
        /// </summary>
        public string ValidateMandatoryFields()
        {
            string message = string.Empty;
            string checkCompanyName = string.Empty;
            string checkTaxNumber = string.Empty;
            string checkStartDate = string.Empty;
            string checkEndDate = string.Empty;

            // Each missing field adds its own newline-prefixed label, so the message lists only
            // the missing fields, always in this order.
            if (string.IsNullOrEmpty(CompanyName))
            {
                checkCompanyName = "\nCompany Name";
            }
            if (string.IsNullOrEmpty(TaxRegistrationNumber))
            {
                checkTaxNumber = "\nTax Registration Number";
            }
            // A date counts as missing only when it equals the marker value set by the constructor
            // and ResetValues.
            if (System.Data.SqlTypes.SqlDateTime.MinValue.Value.Equals(StartDate))
            {
                checkStartDate = "\nStart Date";
            }
            if (System.Data.SqlTypes.SqlDateTime.MinValue.Value.Equals(EndDate))
            {
                checkEndDate = "\nEnd Date";
            }

            if (!string.IsNullOrEmpty(checkCompanyName) || !string.IsNullOrEmpty(checkTaxNumber) || !string.IsNullOrEmpty(checkStartDate) || !string.IsNullOrEmpty(checkEndDate))
            {
                message = "You can't submit the VAT Return because the following details are required:\n" + checkCompanyName + checkTaxNumber + checkStartDate + checkEndDate;
            }

            return message;
        }
        public string ValidateDateFields()
        {
            string message = string.Empty;

            // Only a start strictly after the end is rejected, so equal dates pass. Two marker
            // dates also pass, which is why mandatory fields are checked separately.
            if (StartDate > EndDate)
            {
                message = "The start date can't be later than the end date.";
            }

            return message;
        }
        /// <summary>
        /// Clears the header fields and SubmissionId but leaves the return list and combined boxes
        /// as they are. RemoveVATReturn follows this with CalculateValues to bring the boxes to
        /// zero.
        /// </summary>
        public void ResetValues()
        {
            CompanyName = string.Empty;
            TaxRegistrationNumber = string.Empty;
            StartDate = System.Data.SqlTypes.SqlDateTime.MinValue.Value;
            EndDate = System.Data.SqlTypes.SqlDateTime.MinValue.Value;
            SubmissionId = string.Empty;
        }
    }
}
