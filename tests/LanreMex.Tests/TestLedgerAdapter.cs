using System;
using System.Collections.Generic;
using LanreMex.Interfaces;

namespace LanreMex.Tests
{
    /// <summary>
    /// A second adapter, found by MEF beside the Calteza one because this assembly's name matches
    /// "LanreMex.*.dll" (exported through IAdapter's InheritedExport). Its first company has another
    /// tax number and period than Calteza's, for the clash warnings; its second has no VAT periods.
    /// Its first company has Calteza's identifier, 1, as each adapter numbers its own. It needs no
    /// licence module and records what the window tells it.
    /// </summary>
    public class TestLedgerAdapter : IAdapter
    {
        public const string Name = "Test Ledger";

        public static readonly List<string> Calls = new List<string>();

        public string ProxyType => Name;
        public string ProductDescription => Name + " v1.0";
        public string ProductVersion => "1.0";
        public string LicenceModuleName => null;

        public IEnumerable<AvailableCompany> GetAvailableCompanies()
        {
            return new[]
            {
                new AvailableCompany { CompanyName = "Northwind Ltd", Identifier = 1 },
                new AvailableCompany { CompanyName = "Dormant Ltd", Identifier = "D2" }
            };
        }

        public CompanyVATPeriods GetCompanyVATPeriods(AvailableCompany availableCompany)
        {
            var periods = Equals(availableCompany.Identifier, 1)
                ? new[] { new VATPeriod { Identifier = 1, StartDate = new DateTime(2024, 2, 1), EndDate = new DateTime(2024, 4, 30) } }
                : new VATPeriod[0];
            return new CompanyVATPeriods { AvailableCompany = availableCompany, CompanyName = availableCompany.CompanyName, TaxRegistrationNumber = "GB987654321", VATPeriods = periods };
        }

        public CompanyVATReturnBoxes GetCompanyVATReturn(AvailableCompany availableCompany, VATPeriod vatPeriod)
        {
            return new CompanyVATReturnBoxes { Box1 = 10.25m, Box3 = 10.25m, Box4 = 5m, Box5 = 5.25m, Box6 = 99.50m, Box7 = 20.75m };
        }

        public void SetSubmissionResponse(AvailableCompany availableCompany, VATPeriod vatPeriod, SubmissionResponse submissionResponse)
        {
            Calls.Add($"Response {availableCompany.CompanyName} {submissionResponse.OnlineSubmissionStatus}");
        }

        public void Close()
        {
            Calls.Add("Close");
        }

        public void Close(AvailableCompany company)
        {
            Calls.Add("Close " + company.CompanyName);
        }

        public int LicenceCompareVersion(string licenceVersion)
        {
            return 0;
        }
    }
}
