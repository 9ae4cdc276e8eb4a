using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;

namespace LanreMex.Interfaces
{
    /// <summary>
    /// Used to contain as CustomerEntitlement
    /// </summary>
    public class CustomerEntitlement
    {
        public string SoftwareID { get; set; }
        public string AccountNumber { get; set; }
        public string HardwareSignature { get; set; }
        public DateTime IssuedDate { get; set; }
        public DateTime ExpiryDate { get; set; }
        public List<SoftwareEntitlement> SoftwareEntitlements { get; set; }
        public string CombinedSerialNumber { get; set; }

        public int DaysLeftToExpire
        {
            get
            {
                // Negative once expired; counted in whole days from today's date.
                return (ExpiryDate - DateTime.Today).Days;
            }
        }

        /// <summary>
        /// In the event that Entitlement failed to be fetched, this string will be populated with the entitlement error
        /// </summary>
        public string EntitlementFetchError { get; set; }

        /// <summary>
        /// In the event that a licence file was present, but not able to be retrieved then this will get populated
        /// </summary>
        public List<string> SavedErrors { get; set; }

        public string SavedErrorString
        {
            get
            {
                if (SavedErrors == null)
                {
                    return string.Empty;
                }
                StringBuilder errors = new StringBuilder();
                foreach (string error in SavedErrors)
                {
                    // Each error is trimmed and followed by an extra blank line, since AppendLine
                    // already ends the line.
                    errors.AppendLine(error.Trim());
                    errors.AppendLine(Environment.NewLine);
                }
                return errors.ToString();
            }
        }

        public bool FetchSuccessful { get; set; }

        /// <summary>
        /// Returns an error message that tells the user that they should check they can connect to the internet 
        /// in order to get a new licence file.
        /// </summary>
        public string GetIssuedDateErrorMessage()
        {
            string message = string.Empty;

            // An unset issued date never produces a message.
            if (this.IssuedDate != DateTime.MinValue)
            {
                TimeSpan span = DateTime.Today - this.IssuedDate;
                _logger.Debug("IssuedDateErrorMessage, IssuedDate=" + this.IssuedDate.ToShortDateString());
                // Only spans over 30 days trigger the refresh message; exactly 30 days does not.
                if (span.Days > 30)
                {
                    message = "The licence needs to be refreshed. Please ensure that you can connect to the internet in order to get a new licence file.";
                }
            }

            return message;
        }

        private static readonly Logger _logger = Logger.CreateLogger(typeof(CustomerEntitlement));

        private string BuildExpiredMessage(ICollection<SoftwareEntitlement> list)
        {
            StringBuilder sb = new StringBuilder();

            // The wording is singular or plural to match the number of entitlements.
            bool multiple = list.Count > 1;


            if (multiple)
                sb.Append("Licences for MTD Submissions have expired:\r\n\r\n");
            else
                sb.Append("Licence for MTD Submissions has expired:\r\n\r\n");

            foreach (SoftwareEntitlement entitlement in list)
            {
                sb.Append(entitlement.SoftwareSerialNumber + " expired on " + entitlement.LicenceExpiryDate.ToShortDateString() + "\r\n");
            }

            sb.Append("\r\nPlease contact Sage to renew your ");

            if (multiple)
                sb.Append("licences.");
            else
                sb.Append("licence.");

            return sb.ToString();
        }

        public string GetSingleLicenceExpiredMessage(SoftwareEntitlement software)
        {
            var list = new List<SoftwareEntitlement>
                           {
                               software
                           };

            return BuildExpiredMessage(list);
        }

        /// <summary>
        /// If all licences have expired, this will return a message suitable for presenting to the user
        /// </summary>
        public string GetAllLicencesExpiredMessage()
        {
            string message = string.Empty;

            bool hasValidLicence = false;
            // Throws if SoftwareEntitlements is null; an empty list counts as no valid licence and
            // still builds the message.
            foreach (SoftwareEntitlement entitlement in this.SoftwareEntitlements)
            {
                if (!entitlement.HasExpired)
                {
                    hasValidLicence = true;
                    break;
                }
            }

            if (!hasValidLicence)
            {
                message = BuildExpiredMessage(this.SoftwareEntitlements);
            }

            return message;
        }
    }
}
