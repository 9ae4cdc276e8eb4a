using System.Collections.Generic;
using System.ComponentModel.Composition;

namespace LanreMex.Interfaces
{
    /// <summary>
    /// A plug-in that reads companies, VAT periods and VAT returns from one accounting product.
    /// Implementations are exported to MEF under this contract.
    /// </summary>
    [InheritedExport(typeof(IAdapter))]
    public interface IAdapter
    {
        string ProxyType { get; }
        string ProductDescription { get; }
        string ProductVersion { get; }
        string LicenceModuleName { get; }
        IEnumerable<AvailableCompany> GetAvailableCompanies();
        CompanyVATPeriods GetCompanyVATPeriods(AvailableCompany availableCompany);
        CompanyVATReturnBoxes GetCompanyVATReturn(AvailableCompany availableCompany, VATPeriod vatPeriod);
        void SetSubmissionResponse(AvailableCompany availableCompany, VATPeriod vatPeriod, SubmissionResponse submissionResponse);
        void Close();
        void Close(AvailableCompany company);
        int LicenceCompareVersion(string licenceVersion);
    }
}
