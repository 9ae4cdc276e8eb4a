/*
 * Static helpers that classify a company record for IncludeInAvailable and convert between stored
 * whole-number dates and DateTime, plus the result type of the data version check. Stored dates
 * are OLE Automation day counts, read with DateTime.FromOADate and written back with ToOADate.
 */
using System;
using DalleNex;

namespace LanreMex.DRANOVAN
{
    static class DranovanHelper
    {
        /// <summary>
        /// ReadAvailableVatPeriods keeps only dates strictly after this one, and ReadDranovanDate
        /// returns it for values it can't convert.
        /// </summary>
        internal static DateTime EarliestDate = new DateTime(1980, 1, 1);

        internal static bool IsDemoCompany(IMTACENT cent)
        {
            //The demo data uses a specific GUID
            return (
                (cent.sGUID == "{773FE76A-B0B0-432A-AB40-AAE0E53D5B48}") || (cent.sIsSampleData == "Y")
                   );
        }

        internal static bool IsConsolidatedCompany(IMTACENT cent)
        {
            return ((cent.sConsolidated == "Y"));
        }

        internal static bool IsVatRegisteredCompany(IMTACENT cent)
        {
            // VAT is registered unless UseVAT==N
            return ((cent.sUseVAT != "N"));
        }

        internal static bool IsIrishCompany(IMTACENT cent)
        {
            return cent.iCountryCode == 353;
        }

        internal static DateTime ReadDranovanDate(int dranovanDateValue)
        {
            try
            {
                // Values outside the range FromOADate accepts throw, and the catch returns
                // EarliestDate instead.
                return DateTime.FromOADate(dranovanDateValue);
            }
            catch (Exception) 
            {
                return EarliestDate;
            }
        }

        internal static int GetDranovanDate(DateTime winDateTime)
        {
            return (int) winDateTime.ToOADate();
        }
    }

    class VersionNumberCheckResult
    {
        internal enum ValidType
        {
            Valid,
            UnableToReadVersionNumber,
            VersionNumberTooLow
        };

        public VersionNumberCheckResult(ValidType valid)
        {
            ValidationResult = valid;
        }

        public ValidType ValidationResult { get; set; }

        public bool Valid()
        {
            return ValidationResult == ValidType.Valid;
        }

        /// <summary>
        /// Gives the text used as the exclusion reason; Valid maps to an empty string, which is
        /// never logged because valid results exclude nothing.
        /// </summary>
        public string InvalidMessage()
        {
            switch (ValidationResult)
            {
                case ValidType.UnableToReadVersionNumber:
                    return "this has an unreadable version number";
                case ValidType.VersionNumberTooLow:
                    return string.Format("the version number must be {0} or later", Adapter.MinimumDataVersion);
                default:
                    return string.Empty;
            }
        }
    }
}
