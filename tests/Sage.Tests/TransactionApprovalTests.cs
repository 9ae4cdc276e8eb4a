/*
 * A native callback feeds five fixed transactions to BankCloudTransactionApproval. The tests call
 * GetTransactionsInfo with a date range, sort and page and check the Ref order of the rows
 * returned. GetTransactionCount reports the size of the last filtered set, whatever page was asked
 * for.
 */
using System;
using System.Collections;
using System.Linq;
using BankCloudTransactionApprovalWrapper;
using NativeRuntime;
using Sage.Accounts;
using Sage.BankingCloud.Rules.Interfaces;
using Xunit;

public unsafe class TransactionApprovalTests
{
    // rule, bank, type, ref, amount, date (yyyy-MM-dd)
    static readonly object[][] Data =
    {
        new object[] { "Rent",  "Current", "Payment", "R1", -950.0,  "2024-01-03" },
        new object[] { "Sales", "Savings", "Receipt", "R2", 1200.5,  "2024-01-31" },
        new object[] { "Fuel",  "Card",    "Charge",  "R3", -64.2,   "2024-02-01" },
        new object[] { "Bonus", "Deposit", "Refund",  "R4", 310.0,   "2024-02-14" },
        new object[] { "Tax",   "Bank",    "Transfer","R5", -20.0,   "2024-03-01" },
    };

    /// <summary>
    /// Writes all of Data into the native vector on each call, so the wrapper always re-reads the
    /// same five rows.
    /// </summary>
    static readonly TransactionApproval.GetTransactionsMethod Lay = (self, result) =>
    {
        Transaction* first = (Transaction*)std.Vector.Assign(result, Data.Length, sizeof(Transaction));
        for (int i = 0; i < Data.Length; i++)
        {
            object[] t = Data[i];
            // Dates become 16-bit day numbers, where day 0 is the day before the Unix epoch,
            // matching the scheme UtilsTests checks.
            ushort date = (ushort)(DateTime.Parse((string)t[5]) - new DateTime(1969, 12, 31)).TotalDays;
            Transaction.Assign(first + i, (string)t[0], (string)t[1], (string)t[2], (string)t[3], (double)t[4], date);
        }
    };

    static BankCloudTransactionApproval NewApproval()
    {
        // Each approval gets its own native object over the same data.
        return new BankCloudTransactionApproval((TransactionApproval*)NativeObject.New(Lay));
    }

    static DateRange Range(string from, string to)
    {
        // A null start date gives a null range, which applies no date filter.
        return from == null ? null : new DateRange { fromDate = DateTime.Parse(from), toDate = DateTime.Parse(to) };
    }

    static ColumnSortInformation Sort(string name, ColumnSortOrder order)
    {
        return new ColumnSortInformation { Name = name, SortOrder = order };
    }

    static string Refs(IEnumerable rows)
    {
        // Rows come back untyped, so Ref is read by reflection; a row with no Ref property would
        // throw.
        return string.Join(",", rows.Cast<object>().Select(r => r.GetType().GetProperty("Ref").GetValue(r)));
    }

    [Fact]
    public void Transactions_in_a_date_range_come_with_every_field_and_are_counted()
    {
        var approval = NewApproval();
        // A one-day range selects only R2. An itemsPerRow of 0 returns every matching row.
        object row = approval.GetTransactionsInfo(Range("2024-01-31", "2024-01-31"), Sort("", ColumnSortOrder.None), 0, 0, null).Cast<object>().Single();
        Func<string, object> field = name => row.GetType().GetProperty(name).GetValue(row);
        Assert.Equal(new object[] { "Sales", "Savings", "Receipt", "R2", 1200.5, new DateTime(2024, 1, 31) },
                     new[] { field("Rule"), field("Bank"), field("Type"), field("Ref"), field("Amount"), field("Date") });
        // The count is the size of the filtered set.
        Assert.Equal(1, approval.GetTransactionCount());
    }

    [Theory]
    [InlineData("2024-01-01", "2024-01-31", "R1,R2")]
    [InlineData("2024-01-31", "2024-02-14", "R2,R3,R4")]
    [InlineData("2024-03-02", "2024-12-31", "")]
    [InlineData(null, null, "R1,R2,R3,R4,R5")]
    public void Date_filter_keeps_transactions_within_the_range_inclusive(string from, string to, string expected)
    {
        var approval = NewApproval();
        Assert.Equal(expected, Refs(approval.GetTransactionsInfo(Range(from, to), Sort("", ColumnSortOrder.None), 0, 0, null)));
        // RemoveEmptyEntries makes the empty expectation count as 0 rows, not 1.
        Assert.Equal(expected.Split(new[] { ',' }, StringSplitOptions.RemoveEmptyEntries).Length, approval.GetTransactionCount());
    }

    [Fact]
    public void A_new_date_range_reads_the_transactions_again_and_resets_the_count()
    {
        var approval = NewApproval();
        approval.GetTransactionsInfo(Range("2024-01-01", "2024-12-31"), Sort("Amount", ColumnSortOrder.Ascending), 0, 0, null);
        Assert.Equal(5, approval.GetTransactionCount());
        // The new range holds only R3 (-64.2) and R4 (310), so descending amount gives R4,R3 and
        // the count drops to 2.
        Assert.Equal("R4,R3", Refs(approval.GetTransactionsInfo(Range("2024-02-01", "2024-02-29"), Sort("Amount", ColumnSortOrder.Descending), 0, 0, null)));
        Assert.Equal(2, approval.GetTransactionCount());
    }

    /// <summary>
    /// For example, ascending amount is -950 R1, -64.2 R3, -20 R5, 310 R4, 1200.5 R2. None keeps
    /// the source order even when a column is named.
    /// </summary>
    [Theory]
    [InlineData("Rule", ColumnSortOrder.Ascending, "R4,R3,R1,R2,R5")]
    [InlineData("Bank", ColumnSortOrder.Ascending, "R5,R3,R1,R4,R2")]
    [InlineData("Type", ColumnSortOrder.Descending, "R5,R4,R2,R1,R3")]
    [InlineData("Ref", ColumnSortOrder.Descending, "R5,R4,R3,R2,R1")]
    [InlineData("Date", ColumnSortOrder.Descending, "R5,R4,R3,R2,R1")]
    [InlineData("Amount", ColumnSortOrder.Ascending, "R1,R3,R5,R4,R2")]
    [InlineData("Amount", ColumnSortOrder.None, "R1,R2,R3,R4,R5")]
    public void Sorting_orders_by_the_named_column(string column, ColumnSortOrder order, string expected)
    {
        var approval = NewApproval();
        Assert.Equal(expected, Refs(approval.GetTransactionsInfo(Range("2024-01-01", "2024-12-31"), Sort(column, order), 0, 0, null)));
    }

    [Fact]
    public void Changing_only_the_sort_resorts_the_same_transactions()
    {
        var approval = NewApproval();
        var range = Range("2024-01-01", "2024-02-29");
        approval.GetTransactionsInfo(range, Sort("Amount", ColumnSortOrder.Ascending), 0, 0, null);
        // The same four rows resort without a new range: descending amount gives 1200.5, 310,
        // -64.2, -950.
        Assert.Equal("R2,R4,R3,R1", Refs(approval.GetTransactionsInfo(range, Sort("Amount", ColumnSortOrder.Descending), 0, 0, null)));
        Assert.Equal("R1,R2,R3,R4", Refs(approval.GetTransactionsInfo(range, Sort("Date", ColumnSortOrder.Ascending), 0, 0, null)));
    }

    /// <summary>
    /// startRow is a zero-based row offset and itemsPerRow the page size. Starting at 4 gives only
    /// R5, starting past the end gives nothing, and a page size of 0 returns all rows whatever the
    /// start.
    /// </summary>
    [Theory]
    [InlineData(0, 2, "R1,R2")]
    [InlineData(2, 2, "R3,R4")]
    [InlineData(4, 2, "R5")]
    [InlineData(6, 2, "")]
    [InlineData(1, 0, "R1,R2,R3,R4,R5")]
    public void Paging_returns_the_rows_from_the_start_row(int startRow, int itemsPerRow, string expected)
    {
        var approval = NewApproval();
        Assert.Equal(expected, Refs(approval.GetTransactionsInfo(Range("2024-01-01", "2024-12-31"), Sort("Date", ColumnSortOrder.Ascending), startRow, itemsPerRow, null)));
        // Paging does not change the count of all filtered rows.
        Assert.Equal(5, approval.GetTransactionCount());
    }

    [Fact]
    public void Columns_are_listed_with_the_rule_as_key()
    {
        var columns = NewApproval().GetTransactionColumns().ToList();
        // Columns come in this fixed order, and Rule is the only key.
        Assert.Equal("Rule,Bank,Type,Date,Ref,Amount", string.Join(",", columns.Select(c => c.Name)));
        Assert.Equal("Rule", columns.Single(c => c.IsKey).Name);
    }
}
