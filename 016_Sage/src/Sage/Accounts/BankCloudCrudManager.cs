/*
 * Holds a native bank-cloud client pointer together with four connection settings: product ID,
 * provider header, API endpoint and token-service endpoint. Each setting is exposed as a virtual
 * property whose setter is private, so callers can read the values but only this class can change
 * them.
 */
using BankCloud;
using BankCloudWrapper;

namespace Sage.Accounts
{
    public partial class BankCloudCrudManager : Sage.BankingCloud.Common.BusinessLogic.IBankCloudCrudManager
    {
        /// <summary>
        /// Native client object reached through a raw pointer; this class stores the pointer and
        /// does not create it.
        /// </summary>
        private unsafe IBankCloudClient* m_bankCloudClientProxy;

        /// <summary>
        /// Backing fields for the four properties below; each one is read and written only through
        /// its property.
        /// </summary>
        private string m_productID;
        private string m_providerHeader;
        private string m_APIEndpoint;
        private string m_APITokenServiceEndpoint;

        public virtual string ProductID
        { 
            get
            {
                return m_productID; 
            }
            private set
            {
                m_productID = value;
            }
        }

        public virtual string ProviderHeader
        {
            get
            {
                return m_providerHeader;
            }
            private set
            {
                m_providerHeader = value;
            }
        }

        public virtual string APIEndpoint
        {
            get
            {
                return m_APIEndpoint;
            }
            private set
            {
                m_APIEndpoint = value;
            }
        }

        public virtual string APITokenServiceEndpoint
        {
            get
            {
                return m_APITokenServiceEndpoint;
            }
            private set
            {
                m_APITokenServiceEndpoint = value;
            }
        }
    }
}
