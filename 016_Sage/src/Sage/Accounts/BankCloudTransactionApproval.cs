/*
 * Supplies pages of bank-cloud transactions to a rule-approval grid, caching the rows between
 * calls. GetTransactionsInfo compares the requested date range and sort with the cached ones. A
 * changed range reloads the rows and sorts them again, a changed sort only re-sorts, and an
 * unchanged request reuses the cache as it is. The requested page is then cut from sortedCache.
 * GetTransactionCount and GetTransactionColumns read the same cache and column names, so their
 * results reflect the most recent GetTransactionsInfo call.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Sage.BankingCloud.Rules.Interfaces;
using System.Collections;
using BankCloudTransactionApprovalWrapper;
using Sage.Accounts.Integration;

namespace Sage.Accounts
{
    internal partial class BankCloudTransactionApproval : ITransactionApproval
    {
        /// <summary>
        /// Native transaction-approval object passed in by the creator; only the pointer is kept
        /// here.
        /// </summary>
        private unsafe TransactionApproval* m_transactionApproval;

        /// <summary>
        /// One grid row. Its property names match the column names in GetTransactionColumns and the
        /// names SortCache tests, so renaming one side breaks sorting for that column.
        /// </summary>
        private class transactionInfo : BaseTransactionInfo
        {
            private string _rule;
            private string _bank;
            private string _type;
            private Double _amount;
            private DateTime _date;

            public string Rule
            {
                get { return _rule; }
                set { _rule = value; }
            }

            public string Bank
            {
                get { return _bank; }
                set { _bank = value; }
            }

            public string Type
            {
                get { return _type; }
                set { _type = value; }
            }

            public Double Amount
            {
                get { return _amount; }
                set { _amount = value; }
            }

            public DateTime Date
            {
                get { return _date; }
                set { _date = value; }
            }

            public string Ref
            {
                get { return _ref; }
                set { _ref = value; }
            }

            private string _ref;
        }

        /// <summary>
        /// sortedCache is the list that SortCache reorders in place and that paging and
        /// GetTransactionCount read; it stays empty until the first refresh.
        /// </summary>
        private List<transactionInfo> dateFilteredCache;
        private List<transactionInfo> sortedCache;

        /// <summary>
        /// Day numbers, in the accounts format from managedDateToAccountsDate, of the range last
        /// loaded; together with cachedSortInformation they form the cache key.
        /// </summary>
        private UInt16 cachedFromDate;
        private UInt16 cachedToDate;
        private ColumnSortInformation cachedSortInformation;
     

        public unsafe BankCloudTransactionApproval(TransactionApproval* transactionApproval)
        {
            m_transactionApproval = transactionApproval;

            // UInt16.MaxValue is a sentinel that a real request rarely matches. A null range maps
            // to 0/0, so the first call normally counts as a date change and loads the cache.
            cachedFromDate = UInt16.MaxValue;
            cachedToDate = UInt16.MaxValue;
            dateFilteredCache = new List<transactionInfo>();
            sortedCache = new List<transactionInfo>();
            cachedSortInformation = new ColumnSortInformation();
            // An empty name with no order means a first request that is also unsorted counts as no
            // sort change.
            cachedSortInformation.Name = string.Empty;
            cachedSortInformation.SortOrder = ColumnSortOrder.None;
        }

        /// <summary>
        /// sortInformation must not be null because its fields are read unconditionally. rowNumber
        /// is a zero-based index into the sorted rows, and itemsPerRow is the page size, where 0
        /// means all rows.
        /// </summary>
        public virtual IEnumerable GetTransactionsInfo(DateRange dateRange, ColumnSortInformation sortInformation, int rowNumber, int itemsPerRow, string bankFilter)
        {
            UInt16 fromDate = 0;
            UInt16 toDate = 0;

            // With no range the dates stay 0, which is a separate cache key from any real range.
            if (dateRange != null)
            {
                fromDate = Sage.Accounts.Integration.Utils.managedDateToAccountsDate(dateRange.fromDate);
                toDate = Sage.Accounts.Integration.Utils.managedDateToAccountsDate(dateRange.toDate);
            }

            bool dateChange = ((fromDate != cachedFromDate) || (toDate != cachedToDate)) ? true : false;
            bool sortChange = ((sortInformation.Name != cachedSortInformation.Name) || (sortInformation.SortOrder != cachedSortInformation.SortOrder)) ? true : false;

            // The sort fields are copied before RefreshCache because RefreshCache sorts by
            // cachedSortInformation. That lets a request changing both the range and the sort be
            // handled entirely in this branch.
            if (dateChange)
            {
                cachedFromDate = fromDate;
                cachedToDate = toDate;
                cachedSortInformation.Name = sortInformation.Name;
                cachedSortInformation.SortOrder = sortInformation.SortOrder;

                RefreshCache();
            }
            else if (sortChange)
            {
                cachedSortInformation.Name = sortInformation.Name;
                cachedSortInformation.SortOrder = sortInformation.SortOrder;

                SortCache(cachedSortInformation);
            }

            return (IEnumerable)GetTransactionsOnPage(rowNumber, itemsPerRow);
        }

        /// <summary>
        /// Counts the rows of the last load, not the current page; before any GetTransactionsInfo
        /// call it is 0.
        /// </summary>
        public virtual int GetTransactionCount()
        {
            return (sortedCache.Count);
        }

        /// <summary>
        /// Builds six columns, each 100 wide; only Rule passes true as the last argument. The names
        /// must stay equal to those tested in SortCache.
        /// </summary>
        public virtual IEnumerable<Column> GetTransactionColumns()
        {
            List<Column> Columns = new List<Column>();

            Column ruleColumn = new Column("Rule", "Rule", 100, true);
            Column bankColumn = new Column("Bank", "Bank", 100, false);
            Column typeColumn = new Column("Type", "Type", 100, false);
            Column dateColumn = new Column("Date", "Date", 100, false);
            Column refColumn = new Column("Ref", "Ref", 100, false);
            Column amountColumn = new Column("Amount", "Amount", 100, false);

            Columns.Add(ruleColumn);
            Columns.Add(bankColumn);
            Columns.Add(typeColumn);
            Columns.Add(dateColumn);
            Columns.Add(refColumn);
            Columns.Add(amountColumn);


            return (Columns);
        }

        /// <summary>
        /// Loads the rows for the cached range and then applies the cached sort. The order matters,
        /// because sorting first would be lost when the rows are replaced.
        /// </summary>
        private void RefreshCache()
        {
            PopulateDateFilteredCache(cachedFromDate, cachedToDate);

            SortCache(cachedSortInformation);

        }

        /// <summary>
        /// Sorts ascending with the matching comparer, then reverses the list for Descending. For
        /// example, amounts 5, 2, 9 become 2, 5, 9, or 9, 5, 2 when descending. With None the
        /// loaded order is kept. A name matching none of the six leaves the order unsorted before
        /// the Descending check. List.Sort is unstable, so rows with equal keys may change places.
        /// </summary>
        private void SortCache(ColumnSortInformation sortInfo)
        {
            if (sortInfo.SortOrder != ColumnSortOrder.None)
            {
                if (sortInfo.Name == "Rule")
                {
                    Comparison<transactionInfo> ruleCompare = new Comparison<transactionInfo>(CompareRule);
                    sortedCache.Sort(ruleCompare);
                }
                else if (sortInfo.Name == "Bank")
                {
                    Comparison<transactionInfo> bankCompare = new Comparison<transactionInfo>(CompareBank);
                    sortedCache.Sort(bankCompare);
                }
                else if (sortInfo.Name == "Type")
                {
                    Comparison<transactionInfo> typeCompare = new Comparison<transactionInfo>(CompareType);
                    sortedCache.Sort(typeCompare);
                }
                else if (sortInfo.Name == "Ref")
                {
                    Comparison<transactionInfo> refCompare = new Comparison<transactionInfo>(CompareRef);
                    sortedCache.Sort(refCompare);
                }
                else if (sortInfo.Name == "Date")
                {
                    Comparison<transactionInfo> dateCompare = new Comparison<transactionInfo>(CompareDate);
                    sortedCache.Sort(dateCompare);
                }
                else if (sortInfo.Name == "Amount")
                {
                    Comparison<transactionInfo> amountCompare = new Comparison<transactionInfo>(CompareAmount);
                    sortedCache.Sort(amountCompare);
                }

                if (sortInfo.SortOrder == ColumnSortOrder.Descending)
                {
                    sortedCache.Reverse();
                }
            }
        }

        /// <summary>
        /// Walks sortedCache, skipping rows before startRow and collecting until itemsPerRow rows
        /// are taken. For example, with 23 rows, start 20 and size 5, it returns rows 20 to 22. A
        /// start past the end gives an empty list.
        /// </summary>
        private List<transactionInfo> GetTransactionsOnPage(int startRow, int itemsPerRow)
        {
            List<transactionInfo> transactionsOnPage = new List<transactionInfo>();

            if (itemsPerRow == 0)
            {
                // Returns sortedCache itself rather than a copy, so the caller sees later re-sorts
                // of the same list.
                transactionsOnPage = sortedCache;
            }
            else
            {
                int rowIndex = 0;
                foreach (transactionInfo transInfo in sortedCache)
                {
                    if (rowIndex >= startRow)
                    {
                        if (transactionsOnPage.Count < itemsPerRow)
                        {
                            transactionsOnPage.Add(transInfo);
                        }
                        else
                        {
                            break;
                        }
                    }
                    rowIndex++;
                }
            }
            return (transactionsOnPage);
        }

        /// <summary>
        /// The string comparers use string.CompareTo, which is culture-sensitive; a null key on the
        /// left side throws. Date and Amount compare by value.
        /// </summary>
        private static int CompareRule(transactionInfo a, transactionInfo b)
        {
            return (a.Rule.CompareTo(b.Rule));
        }

        private static int CompareBank(transactionInfo a, transactionInfo b)
        {
            return (a.Bank.CompareTo(b.Bank));
        }

        private static int CompareType(transactionInfo a, transactionInfo b)
        {
            return (a.Type.CompareTo(b.Type));
        }

        private static int CompareRef(transactionInfo a, transactionInfo b)
        {
            return (a.Ref.CompareTo(b.Ref));
        }

        private static int CompareDate(transactionInfo a, transactionInfo b)
        {
            return (a.Date.CompareTo(b.Date));
        }

        private static int CompareAmount(transactionInfo a, transactionInfo b)
        {
            return (a.Amount.CompareTo(b.Amount));
        }

    }
}
