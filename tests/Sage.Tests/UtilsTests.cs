/*
 * These tests cover Utils conversions: managed dates to and from 16-bit accounts day numbers, and
 * native BankCloud.EntityInfo structures to managed entity info, including nested columns, related
 * entities and five flags.
 */
using System;
using System.Linq;
using NativeRuntime;
using Sage.Accounts.Integration;
using Xunit;

public unsafe class UtilsTests
{
    [Theory]
    [InlineData("1970-01-01")]
    [InlineData("2000-02-29")]
    [InlineData("2024-12-31")]
    [InlineData("2149-06-05")]
    public void Dates_survive_the_round_trip_through_accounts_dates(string date)
    {
        DateTime managed = DateTime.Parse(date);
        // The cases include the first and last representable days and a leap day.
        Assert.Equal(managed, Utils.accountsDateToManagedDate(Utils.managedDateToAccountsDate(managed)));
    }

    [Theory]
    [InlineData(0, "1969-12-31")]
    [InlineData(1, "1970-01-01")]
    [InlineData(19768, "2024-02-14")]
    [InlineData(65535, "2149-06-05")]
    public void Accounts_dates_count_days_from_31_December_1969_up_to_65535(int days, string date)
    {
        // Day 0 is the day before the Unix epoch, and 65535, the largest ushort, is the last day;
        // 19768 days lands on the row's date.
        Assert.Equal(DateTime.Parse(date), Utils.accountsDateToManagedDate((ushort)days));
        Assert.Equal((ushort)days, Utils.managedDateToAccountsDate(DateTime.Parse(date)));
    }

    [Fact]
    public void Time_of_day_is_dropped_and_dates_past_the_range_wrap()
    {
        // The time of day is dropped, so a time late in the day still gives that day's number.
        Assert.Equal(19768, Utils.managedDateToAccountsDate(new DateTime(2024, 2, 14, 23, 59, 59)));
        // One day past 65535 is 65536, which wraps to 0 in 16 bits.
        Assert.Equal(0, Utils.managedDateToAccountsDate(new DateTime(2149, 6, 6)));
    }

    /// <summary>
    /// Allocates a native entity on the native heap. The flags are exclusive, mandatory, drop-down,
    /// paging and advanced selection, in that order.
    /// </summary>
    static BankCloud.EntityInfo* Entity(string id, params bool[] flags)
    {
        var e = (BankCloud.EntityInfo*)NativeHeap.Alloc(sizeof(BankCloud.EntityInfo));
        BankCloud.EntityInfo.Assign(e, id, "Nominal", "Name of " + id, "Code", flags[0], flags[1], flags[2], flags[3], flags[4]);
        return e;
    }

    [Fact]
    public void Entity_info_converts_strings_columns_and_related_entities()
    {
        // 15 characters fit the string's own buffer, 16 and more live on the heap
        var e = Entity("ID-456789012345", false, false, false, false, false);
        // The column vector lives inside the entity and is filled in place.
        var columns = (BankCloud.ColumnInfo*)std.Vector.Assign(BankCloud.EntityInfo.DisplayColumns(e), 2, sizeof(BankCloud.ColumnInfo));
        BankCloud.ColumnInfo.Assign(columns, "Code", "Account code", 60, true);
        BankCloud.ColumnInfo.Assign(columns + 1, "Name", "Name", 250, false);
        // The related entities are filled the same way; the second id is long enough to take the
        // heap string path.
        var related = (BankCloud.EntityInfo*)std.Vector.Assign(BankCloud.EntityInfo.RelatedEntities(e), 2, sizeof(BankCloud.EntityInfo));
        BankCloud.EntityInfo.Assign(related, "DEPT", "Department", "Départements", "Name", true, false, true, false, false);
        BankCloud.EntityInfo.Assign(related + 1, "PROJ-1234567890123", "Project", "Projects", "Ref", false, false, false, false, true);

        var info = Utils.nativeEntityInfoToManagedEntityInfo(e);

        Assert.Equal(new[] { "ID-456789012345", "Nominal", "Name of ID-456789012345", "Code" },
                     new[] { info.EntityID, info.TypeName, info.DisplayName, info.DisplayMember });
        Assert.Equal(new[] { "Code|Account code|60|True", "Name|Name|250|False" },
                     info.DisplayColumns.Select(c => c.Name + "|" + c.Caption + "|" + c.Width + "|" + c.IsKey));
        Assert.Equal(new[] { "DEPT|Department|Départements|Name", "PROJ-1234567890123|Project|Projects|Ref" },
                     info.RelatedEntities.Select(r => r.EntityID + "|" + r.TypeName + "|" + r.DisplayName + "|" + r.DisplayMember));
        // Flags are converted for related entities as well as the top-level one.
        Assert.True(info.RelatedEntities[0].IsExclusive && info.RelatedEntities[0].IsDropDown && info.RelatedEntities[1].UseAdvancedSelection);
    }

    [Fact]
    public void Entity_info_without_columns_or_related_entities_leaves_them_unset()
    {
        var info = Utils.nativeEntityInfoToManagedEntityInfo(Entity("A-very-long-entity-identifier", false, false, false, false, false));
        Assert.Equal("A-very-long-entity-identifier", info.EntityID);
        // Empty native vectors become null, not empty lists.
        Assert.Null(info.DisplayColumns);
        Assert.Null(info.RelatedEntities);
    }

    [Theory]
    [InlineData(0)]
    [InlineData(1)]
    [InlineData(2)]
    [InlineData(3)]
    [InlineData(4)]
    public void Each_entity_flag_is_read_from_its_own_byte(int flag)
    {
        bool[] flags = new bool[5];
        // Exactly one flag is set per case, so reading any flag from another flag's byte would
        // fail one of the cases.
        flags[flag] = true;
        var info = Utils.nativeEntityInfoToManagedEntityInfo(Entity("X", flags));
        Assert.Equal(flags, new[] { info.IsExclusive, info.IsMandatory, info.IsDropDown, info.AllowPaging, info.UseAdvancedSelection });
    }
}
