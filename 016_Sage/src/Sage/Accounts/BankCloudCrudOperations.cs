/*
 * Wraps a native bank cloud client pointer for managed callers. The constructor stores that
 * pointer and four connection settings. Create, Read, Update and Delete each copy their string
 * arguments into wide native strings owned by a marshal_context, then call the native client
 * through the stored pointer. The context is disposed as each call returns, so the native side
 * gets those string pointers only for the length of the call.
 */
using BankCloud;
using BankCloudWrapper;
using msclr.interop;
using Sage.Accounts.Integration;

namespace Sage.Accounts
{
    public partial class BankCloudCrudManager
    {
        /// <summary>
        /// The pointer is stored as given, with no check, and every CRUD method dereferences it.
        /// The four settings are kept as properties.
        /// </summary>
        public unsafe BankCloudCrudManager(IBankCloudClient* bankCloudClientProxy, string productID, string providerHeader, string apiEndpoint, string apiTokenServiceEndpoint)
        {
            m_bankCloudClientProxy = bankCloudClientProxy;
            ProductID = productID;
            ProviderHeader = providerHeader;
            APIEndpoint = apiEndpoint;
            APITokenServiceEndpoint = apiTokenServiceEndpoint;
        }

        public virtual unsafe bool Create(string entityType, string id, string content)
        {
            using (marshal_context context = new marshal_context())
            {
                return IBankCloudClient.Create(m_bankCloudClientProxy, context.marshal_as_wchar_t(entityType), context.marshal_as_wchar_t(id), context.marshal_as_wchar_t(content));
            }
        }

        // The stored content, or null when the client holds none under that id.
        public virtual unsafe string Read(string entityType, string id)
        {
            using (marshal_context context = new marshal_context())
            {
                CSGString content;
                // content is an output slot for the native call, and it is converted only after
                // the call reports true.
                if (!IBankCloudClient.Read(m_bankCloudClientProxy, context.marshal_as_wchar_t(entityType), context.marshal_as_wchar_t(id), &content))
                {
                    return null;
                }
                return Utils.nativeStringToManagedString(&content);
            }
        }

        public virtual unsafe bool Update(string entityType, string id, string content)
        {
            using (marshal_context context = new marshal_context())
            {
                return IBankCloudClient.Update(m_bankCloudClientProxy, context.marshal_as_wchar_t(entityType), context.marshal_as_wchar_t(id), context.marshal_as_wchar_t(content));
            }
        }

        public virtual unsafe bool Delete(string entityType, string id)
        {
            using (marshal_context context = new marshal_context())
            {
                return IBankCloudClient.Delete(m_bankCloudClientProxy, context.marshal_as_wchar_t(entityType), context.marshal_as_wchar_t(id));
            }
        }
    }
}
