/*
 * Gives the banking-cloud rules UI access to a bank, an optional transaction, a default rule
 * action and native entity and rule services. The three constructors accept progressively fewer
 * inputs; members not supplied stay null. GetEntities and GetEntityCount both go through the
 * four-argument GetEntities overload.
 */
using System.Collections.Generic;
using Sage.BankingCloud.Rules.Interfaces;
using System.Windows.Forms;
using Sage.BankingCloud.Client.Models;
using BankCloudRulesWrapper;

namespace Sage.Accounts
{
    internal partial class BankingCloudRulesController : IBankingCloudRules
    {

        private BankTransaction _transaction;
        private BankEntity _BankID;
        private RuleAction _DefaultRuleAction;
        private unsafe EntitiesProvider* m_entityProvider ;

        private unsafe BankCloudRuleManager* m_ruleManager;

        public unsafe BankingCloudRulesController( BankEntity bankId, BankTransaction transaction,  std.EntitiesProviderPtr* entityProvider, std.RuleManagerPtr* ruleManager)
        {
            // Reads the raw object pointer stored at the start of the native pointer wrapper. Only
            // that raw pointer is copied; nothing here adds a reference to it.
            m_entityProvider = *(EntitiesProvider**)entityProvider;

            m_ruleManager = *(BankCloudRuleManager**)ruleManager;

            _transaction = transaction;

            _BankID = bankId;
        }


        public unsafe BankingCloudRulesController(BankEntity bankId, std.EntitiesProviderPtr* entityProvider, std.RuleManagerPtr* ruleManager)
            
        {

            m_entityProvider = *(EntitiesProvider**)entityProvider;
            m_ruleManager = *(BankCloudRuleManager**)ruleManager;
            _transaction = null;
            _BankID = bankId;
        }



        /// <summary>
        /// With this constructor m_ruleManager, the bank and the transaction stay null, and only
        /// the entity provider is usable.
        /// </summary>
        public unsafe BankingCloudRulesController(std.EntitiesProviderPtr* entityProvider)
        {
            m_entityProvider = *(EntitiesProvider**)entityProvider;
            m_ruleManager = null;
            _transaction = null;
            _BankID = null;
            _DefaultRuleAction = null;
        }

        public virtual BankTransaction transaction 
        {
            get { return _transaction; }
            set { _transaction = value; }
        }

        public virtual BankEntity Bank 
        {
            get { return _BankID; } 
            set { _BankID = value; } 
        }

        public virtual RuleAction defaultRuleAction 
        {
            get { return _DefaultRuleAction; }
            set { _DefaultRuleAction = value; }
        }

        /// <summary>
        /// Allows more postings for any rule; the rule argument is not examined.
        /// </summary>
        public virtual bool CanAddMorePostings(Sage.BankingCloud.Client.Models.Rule rule)
        {
            return true;
        }

        public virtual System.Collections.IList GetEntities(string entityType, string filter)
        {
            return GetEntities(entityType, filter, 0, 0);
        }

        /// <summary>
        /// Fetches the whole entity list and counts it, so a count costs as much as a full fetch
        /// with the same filter.
        /// </summary>
        public virtual int GetEntityCount(string entityType, string filter)
        {
            System.Collections.IList objList = GetEntities(entityType, filter, 0, 0);

            return objList.Count;
        }
    }
}
