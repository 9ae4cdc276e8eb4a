using System;

namespace LanreMex.Interfaces
{
    public class SubmissionResponse
    {
        /// <summary>
        /// Status of submission for example Sucessful, Unsucessful
        /// </summary>
        public Status OnlineSubmissionStatus { get; set; }

        /// <summary>
        /// Reference Number of the VAT submission
        /// </summary>
        public string ChargeRefNumber { get; set; }

        /// <summary>
        /// Down South this is the request ID. ETL hasn't got a new version of the TKT yet.
        /// </summary>
        public string FormBundleNumber { get; set; }

        public string PaymentIndicator { get; set; }
        public DateTime ProcessingDateTime { get; set; }

        /// <summary>
        /// Enum used to store the Status of the submission
        /// </summary>
        public enum Status
        {
            /// <summary>
            /// Numbers are explicit so stored or exchanged values keep their meaning if members are
            /// added.
            /// </summary>
            Successful = 0,
            Failed = 1,
            Cancelled = 2,
            Duplicate = 3,
            Pending = 4,
            Unknown = 9999
        }
    }
}
