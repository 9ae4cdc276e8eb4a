// Stand-in for the banking cloud rules library's interfaces: the transaction approval and rules
// contracts the accounting program's managed part implements, and the types they pass.
using System;
using System.Collections;
using System.Collections.Generic;
using Sage.BankingCloud.Client.Models;

namespace Sage.BankingCloud.Rules.Interfaces
{
    public enum ColumnSortOrder { None, Ascending, Descending }

    public class ColumnSortInformation
    {
        public string Name { get; set; }
        public ColumnSortOrder SortOrder { get; set; }
    }

    public class DateRange
    {
        public DateTime fromDate { get; set; }
        public DateTime toDate { get; set; }
    }

    public class Column
    {
        public Column(string name, string caption, int width, bool isKey)
        {
            Name = name;
            Caption = caption;
            Width = width;
            IsKey = isKey;
        }

        public string Name { get; private set; }
        public string Caption { get; private set; }
        public int Width { get; private set; }
        public bool IsKey { get; private set; }
    }

    public abstract class BaseTransactionInfo { }

    public interface ITransactionApproval
    {
        IEnumerable GetTransactionsInfo(DateRange dateRange, ColumnSortInformation sortInformation, int rowNumber, int itemsPerRow, string bankFilter);
        int GetTransactionCount();
        IEnumerable<Column> GetTransactionColumns();
    }

    public class EntityInfo
    {
        public string EntityID { get; set; }
        public string TypeName { get; set; }
        public string DisplayName { get; set; }
        public string DisplayMember { get; set; }
        public bool IsExclusive { get; set; }
        public bool IsMandatory { get; set; }
        public bool IsDropDown { get; set; }
        public bool AllowPaging { get; set; }
        public bool UseAdvancedSelection { get; set; }
        public IList<Column> DisplayColumns { get; set; }
        public IList<EntityInfo> RelatedEntities { get; set; }
    }

    public interface IBankingCloudRules
    {
        BankTransaction transaction { get; set; }
        BankEntity Bank { get; set; }
        RuleAction defaultRuleAction { get; set; }
        bool CanAddMorePostings(Rule rule);
        IList GetEntities(string entityType, string filter);
        IList GetEntities(string entityType, string filter, int start, int count);
        int GetEntityCount(string entityType, string filter);
    }
}
