using System.ComponentModel.Composition;

namespace LanreMex.Interfaces
{
    /// <summary>
    /// Sends a combined VAT return to the submission service; exported to MEF under this contract.
    /// </summary>
    [InheritedExport(typeof(ISubmissionCoordinator))]
    public interface ISubmissionCoordinator
    {
        string ProxyType { get; }

        SubmissionResponse Submit(CustomerEntitlement customerEntitlement, CombinedVATReturn combinedVATReturn);
    }
}
