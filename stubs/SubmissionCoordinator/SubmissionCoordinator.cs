// Stand-in for the submission coordinator, which sends the combined VAT return to a compliance
// cloud service that can't be had here. It checks the return with the return's own rules, refuses
// a second submission for the same tax registration number and period, and gives a receipt with
// its own numbers and time. Accepted submissions are kept in submissions.txt in the folder named
// by the COMPLIANCE_CLOUD_DIR environment variable (default: a folder under the local application
// data folder).
using System;
using System.IO;
using System.Linq;
using LanreMex.Interfaces;

namespace LanreMex.Submission
{
    public class SubmissionCoordinator : ISubmissionCoordinator
    {
        public string ProxyType => "Default";

        private static string Store
        {
            get
            {
                string dir = Environment.GetEnvironmentVariable("COMPLIANCE_CLOUD_DIR");
                if (string.IsNullOrEmpty(dir))
                    dir = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "ComplianceCloud");
                Directory.CreateDirectory(dir);
                return Path.Combine(dir, "submissions.txt");
            }
        }

        public SubmissionResponse Submit(CustomerEntitlement customerEntitlement, CombinedVATReturn combinedVATReturn)
        {
            var response = new SubmissionResponse { OnlineSubmissionStatus = SubmissionResponse.Status.Failed, ProcessingDateTime = DateTime.Now };
            string period = $"{combinedVATReturn.TaxRegistrationNumber}|{combinedVATReturn.StartDate:yyyy-MM-dd}|{combinedVATReturn.EndDate:yyyy-MM-dd}";
            bool valid = customerEntitlement != null && combinedVATReturn.CompanyVATReturns.Count > 0
                && string.IsNullOrEmpty(combinedVATReturn.ValidateMandatoryFields())
                && string.IsNullOrEmpty(combinedVATReturn.ValidateDateFields());
            string store = Store;
            string[] accepted = File.Exists(store) ? File.ReadAllLines(store) : new string[0];
            bool duplicate = accepted.Any(l => l.StartsWith(period + "|"));
            if (valid && !duplicate)
            {
                long sequence = accepted.Length + 1;
                response.OnlineSubmissionStatus = SubmissionResponse.Status.Successful;
                response.FormBundleNumber = $"{response.ProcessingDateTime:yyMMddHHmmss}{sequence:000000}";
                response.ChargeRefNumber = "XV" + sequence.ToString("0000000000");
                response.PaymentIndicator = combinedVATReturn.CombinedBox5 > 0 && combinedVATReturn.CombinedBox3 > combinedVATReturn.CombinedBox4 ? "DD" : "BANK";
                File.AppendAllLines(store, new[] { $"{period}|{response.FormBundleNumber}|{combinedVATReturn.SubmissionId}" });
            }
            return response;
        }
    }
}
