// Stand-in for the banking cloud common library's contract of the CRUD manager that the
// accounting program supplies: its service settings and the create/read/update/delete calls.
namespace Sage.BankingCloud.Common.BusinessLogic
{
    public interface IBankCloudCrudManager
    {
        string ProductID { get; }
        string ProviderHeader { get; }
        string APIEndpoint { get; }
        string APITokenServiceEndpoint { get; }
        bool Create(string entityType, string id, string content);
        string Read(string entityType, string id);
        bool Update(string entityType, string id, string content);
        bool Delete(string entityType, string id);
    }
}
