/*
 * Checks how a combined VAT return merges company returns. Every box is summed, and boxes 6 to 9
 * also get forms truncated toward zero. The header (company name, tax registration number, start
 * and end dates) is taken from the first return unless already entered. The tests also cover
 * removing returns, which recomputes totals and clears the header after the last one, and
 * ResetValues. They check the messages from the mandatory-field and date validations.
 */
using System;
using System.Data.SqlTypes;
using LanreMex.Interfaces;
using Xunit;

namespace LanreMex.Interfaces.Tests
{
    public class CombinedVATReturnTests
    {
        /// <summary>
        /// Cleared dates equal SqlDateTime.MinValue, 1 January 1753; ResetValues and removing the
        /// last return are expected to set StartDate and EndDate to it.
        /// </summary>
        private static readonly DateTime NotSet = SqlDateTime.MinValue.Value;

        /// <summary>
        /// Builds one company return through Populate from a name, a number, a period and exactly
        /// nine box values in the order Box1 to Box9; fewer than nine values throw
        /// IndexOutOfRangeException.
        /// </summary>
        private static CompanyVATReturn Return(string name, string trn, DateTime start, DateTime end, params decimal[] boxes)
        {
            var periods = new CompanyVATPeriods { CompanyName = name, TaxRegistrationNumber = trn };
            var period = new VATPeriod { Identifier = name, StartDate = start, EndDate = end };
            var b = new CompanyVATReturnBoxes
            {
                Box1 = boxes[0], Box2 = boxes[1], Box3 = boxes[2], Box4 = boxes[3], Box5 = boxes[4],
                Box6 = boxes[5], Box7 = boxes[6], Box8 = boxes[7], Box9 = boxes[8]
            };
            var vatReturn = new CompanyVATReturn();
            vatReturn.Populate(null, new AvailableCompany { CompanyName = name, Identifier = name }, periods, period, b);
            return vatReturn;
        }

        /// <summary>
        /// Same, for the period 1 January to 31 March 2024.
        /// </summary>
        private static CompanyVATReturn Return(string name, string trn, params decimal[] boxes)
        {
            return Return(name, trn, new DateTime(2024, 1, 1), new DateTime(2024, 3, 31), boxes);
        }

        [Fact]
        public void AddVATReturn_SumsEveryBoxAndTruncatesBoxes6To9TowardZero()
        {
            var combined = new CombinedVATReturn();
            // Worked: Box6 is 1000.49 + 234.50 = 1234.99, truncated 1234. Box7 is 20.99 + -30.50 =
            // -9.51, truncated to -9 rather than -10, because truncation goes toward zero. Box9 is
            // 0.99 + 0.50 = 1.49, truncated 1.
            combined.AddVATReturn(Return("A", "111", 1.10m, 2m, 3m, 4m, 5m, 1000.49m, 20.99m, -5.25m, 0.99m));
            combined.AddVATReturn(Return("B", "222", 2.20m, 3m, 4m, 5m, 6m, 234.50m, -30.50m, -5.25m, 0.50m));

            // Boxes 1 to 5 keep their decimals (1.10 + 2.20 = 3.30); only boxes 6 to 9 have
            // truncated forms.
            Assert.Equal(3.30m, combined.CombinedBox1);
            Assert.Equal(5m, combined.CombinedBox2);
            Assert.Equal(7m, combined.CombinedBox3);
            Assert.Equal(9m, combined.CombinedBox4);
            Assert.Equal(11m, combined.CombinedBox5);
            Assert.Equal(1234.99m, combined.CombinedBox6);
            Assert.Equal(-9.51m, combined.CombinedBox7);
            Assert.Equal(-10.50m, combined.CombinedBox8);
            Assert.Equal(1.49m, combined.CombinedBox9);
            Assert.Equal(1234m, combined.CombinedBox6Truncated);
            Assert.Equal(-9m, combined.CombinedBox7Truncated);
            Assert.Equal(-10m, combined.CombinedBox8Truncated);
            Assert.Equal(1m, combined.CombinedBox9Truncated);
        }

        [Fact]
        public void AddVATReturn_TakesHeaderFromFirstReturnOnly()
        {
            var combined = new CombinedVATReturn();
            combined.AddVATReturn(Return("A", "111", new DateTime(2024, 1, 1), new DateTime(2024, 3, 31), 1, 1, 1, 1, 1, 1, 1, 1, 1));
            // The second return's number and its later dates, 1 February to 30 April, must not
            // change the header set by the first.
            combined.AddVATReturn(Return("B", "222", new DateTime(2024, 2, 1), new DateTime(2024, 4, 30), 1, 1, 1, 1, 1, 1, 1, 1, 1));

            Assert.Equal("A", combined.CompanyName);
            Assert.Equal("111", combined.TaxRegistrationNumber);
            Assert.Equal(new DateTime(2024, 1, 1), combined.StartDate);
            Assert.Equal(new DateTime(2024, 3, 31), combined.EndDate);
            Assert.Equal(2, combined.CompanyVATReturns.Count);
        }

        [Fact]
        public void AddVATReturn_KeepsHeaderDetailsAlreadyEntered()
        {
            // EndDate is left unset here, so only it is filled from the added return, while the
            // entered name, number and start date stay.
            var combined = new CombinedVATReturn { CompanyName = "Typed", TaxRegistrationNumber = "999", StartDate = new DateTime(2023, 12, 1) };
            combined.AddVATReturn(Return("A", "111", 1, 1, 1, 1, 1, 1, 1, 1, 1));

            Assert.Equal("Typed", combined.CompanyName);
            Assert.Equal("999", combined.TaxRegistrationNumber);
            Assert.Equal(new DateTime(2023, 12, 1), combined.StartDate);
            Assert.Equal(new DateTime(2024, 3, 31), combined.EndDate);
        }

        [Fact]
        public void RemoveVATReturn_RecomputesTotals_AndIgnoresAReturnNotInTheList()
        {
            var combined = new CombinedVATReturn();
            var a = Return("A", "111", 10, 10, 10, 10, 10, 10.7m, 10, 10, 10);
            combined.AddVATReturn(a);
            combined.AddVATReturn(Return("B", "222", 5, 5, 5, 5, 5, 5.6m, 5, 5, 5));

            // Totals are recomputed from the remaining return B, so Box6 becomes 5.6 and its
            // truncated form 5; the header stays A's because a return is still in the list.
            combined.RemoveVATReturn(a);
            Assert.Equal(5m, combined.CombinedBox1);
            Assert.Equal(5.6m, combined.CombinedBox6);
            Assert.Equal(5m, combined.CombinedBox6Truncated);
            Assert.Equal("A", combined.CompanyName);

            // Removing a return that was never added leaves the list and the totals as they were.
            combined.RemoveVATReturn(Return("C", "333", 1, 1, 1, 1, 1, 1, 1, 1, 1));
            Assert.Single(combined.CompanyVATReturns);
            Assert.Equal(5m, combined.CombinedBox1);
        }

        [Fact]
        public void RemoveVATReturn_OfTheLastCompany_ClearsHeaderSoTheNextCompanyIsSubmittedUnderItsOwnNumber()
        {
            var combined = new CombinedVATReturn();
            var a = Return("A", "111", new DateTime(2024, 1, 1), new DateTime(2024, 3, 31), 7, 7, 7, 7, 7, 7, 7, 7, 7);
            combined.AddVATReturn(a);
            var firstId = combined.SubmissionId;

            // With no return left, the totals drop to zero and the header is cleared, so the next
            // added return, B, supplies its own name, number and dates.
            combined.RemoveVATReturn(a);
            Assert.Equal(0m, combined.CombinedBox5);
            Assert.Equal(0m, combined.CombinedBox9Truncated);
            Assert.Equal(NotSet, combined.StartDate);

            combined.AddVATReturn(Return("B", "222", new DateTime(2024, 4, 1), new DateTime(2024, 6, 30), 2, 2, 2, 2, 2, 2, 2, 2, 2));
            Assert.Equal("B", combined.CompanyName);
            Assert.Equal("222", combined.TaxRegistrationNumber);
            Assert.Equal(new DateTime(2024, 4, 1), combined.StartDate);
            Assert.Equal(new DateTime(2024, 6, 30), combined.EndDate);
            // The submission id is replaced as well, so it differs from the one read while A was
            // in the list.
            Assert.NotEqual(firstId, combined.SubmissionId);
        }

        [Fact]
        public void ResetValues_ClearsHeaderAndIssuesNewSubmissionId_KeepingReturnsAndTotals()
        {
            var combined = new CombinedVATReturn();
            combined.AddVATReturn(Return("A", "111", 3, 3, 3, 3, 3, 3, 3, 3, 3));
            var id = combined.SubmissionId;
            // Reading SubmissionId again must not produce a different id, and the value must parse
            // as a GUID.
            Assert.Equal(id, combined.SubmissionId);
            Assert.True(Guid.TryParse(id, out _));

            // ResetValues clears the header and replaces the id; the company returns and their
            // totals are kept.
            combined.ResetValues();

            Assert.Equal(string.Empty, combined.CompanyName);
            Assert.Equal(string.Empty, combined.TaxRegistrationNumber);
            Assert.Equal(NotSet, combined.StartDate);
            Assert.Equal(NotSet, combined.EndDate);
            Assert.NotEqual(id, combined.SubmissionId);
            Assert.Single(combined.CompanyVATReturns);
            Assert.Equal(3m, combined.CombinedBox1);
        }

        [Theory]
        [InlineData("A", "111", true, true, "")]
        [InlineData(null, "111", true, true, "\nCompany Name")]
        [InlineData("A", "", true, true, "\nTax Registration Number")]
        [InlineData("A", "111", false, true, "\nStart Date")]
        [InlineData("", null, true, false, "\nCompany Name\nTax Registration Number\nEnd Date")]
        [InlineData(null, null, false, false, "\nCompany Name\nTax Registration Number\nStart Date\nEnd Date")]
        public void ValidateMandatoryFields_ListsEachMissingField(string name, string trn, bool hasStart, bool hasEnd, string missing)
        {
            // Null and empty strings both count as missing; a date not assigned below keeps its
            // initial value, which also counts as missing.
            var combined = new CombinedVATReturn { CompanyName = name, TaxRegistrationNumber = trn };
            if (hasStart)
            {
                combined.StartDate = new DateTime(2024, 1, 1);
            }
            if (hasEnd)
            {
                combined.EndDate = new DateTime(2024, 3, 31);
            }

            // Each missing field adds a line starting with a newline, in the order name, number,
            // start date, end date; with none missing the result is an empty string.
            var expected = missing.Length == 0 ? string.Empty
                : "You can't submit the VAT Return because the following details are required:\n" + missing;
            Assert.Equal(expected, combined.ValidateMandatoryFields());
        }

        [Theory]
        [InlineData(2024, 4, 1, 2024, 3, 31, "The start date can't be later than the end date.")]
        [InlineData(2024, 3, 31, 2024, 3, 31, "")]
        [InlineData(2024, 1, 1, 2024, 3, 31, "")]
        public void ValidateDateFields_RefusesStartAfterEnd(int sy, int sm, int sd, int ey, int em, int ed, string expected)
        {
            // A start date equal to the end date is accepted; only a start strictly later than the
            // end is refused.
            var combined = new CombinedVATReturn { StartDate = new DateTime(sy, sm, sd), EndDate = new DateTime(ey, em, ed) };
            Assert.Equal(expected, combined.ValidateDateFields());
        }
    }
}
