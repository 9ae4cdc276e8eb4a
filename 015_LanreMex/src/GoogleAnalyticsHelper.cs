using System;
using System.Collections.Generic;
using System.Linq;
using LanreMex.Interfaces;

namespace LanreMex
{
    /// <summary>
    /// Records the usage of a submission: the business, the outcome and the sources of the
    /// returns. The record is written to the log; a failure here never reaches the caller.
    /// </summary>
    public static class GoogleAnalyticsHelper
    {
        private static readonly Logger _logger = Logger.CreateLogger(typeof(GoogleAnalyticsHelper));

        public static void LogToAnalytics(SubmissionResponse response, IEnumerable<CompanyVATReturn> companyVATReturns, CustomerEntitlement customerEntitlement)
        {
            try
            {
                var sources = string.Join(",", companyVATReturns.Select(r => r.ProxyType).Distinct());
                _logger.Info($"Usage: business={BusinessIDHelper.GetBusinessId(customerEntitlement)}, status={response.OnlineSubmissionStatus}, returns={companyVATReturns.Count()}, sources={sources}");
            }
            catch (Exception ex)
            {
                _logger.Warn("LogToAnalytics, error: " + ex.Message);
            }
        }
    }
}
