/*
 * Exercises the licence model types on their own: the messages CustomerEntitlement builds from its
 * issue date, its software licences and its saved errors, expiry and days left,
 * ModuleEntitlement's disabled status, and the business id from BusinessIDHelper. Every date is
 * built from DateTime.Today, so each case holds whatever day the tests run.
 */
using System;
using System.Collections.Generic;
using LanreMex.Interfaces;
using Xunit;

namespace LanreMex.Interfaces.Tests
{
    public class LicenceModelTests
    {
        /// <summary>
        /// A negative expiresInDays gives an expiry date in the past: -5 means five days before
        /// today.
        /// </summary>
        private static SoftwareEntitlement Software(string serial, int expiresInDays)
        {
            return new SoftwareEntitlement { SoftwareSerialNumber = serial, LicenceExpiryDate = DateTime.Today.AddDays(expiresInDays) };
        }

        /// <summary>
        /// The boundary sits between 30 and 31 days ago: 30 gives no message and 31 does, so a
        /// refresh is asked for only when the issue date is more than 30 days old.
        /// </summary>
        [Theory]
        [InlineData(31, true)]
        [InlineData(30, false)]
        [InlineData(0, false)]
        public void GetIssuedDateErrorMessage_AsksForRefreshOnlyAfter30Days(int daysAgo, bool expectMessage)
        {
            var entitlement = new CustomerEntitlement { IssuedDate = DateTime.Today.AddDays(-daysAgo) };

            var message = entitlement.GetIssuedDateErrorMessage();

            Assert.Equal(expectMessage
                ? "The licence needs to be refreshed. Please ensure that you can connect to the internet in order to get a new licence file."
                : string.Empty, message);
        }

        [Fact]
        public void GetIssuedDateErrorMessage_IsEmptyWhenNoIssuedDate()
        {
            // A CustomerEntitlement with no IssuedDate set still gives an empty string rather than
            // a refresh request.
            Assert.Equal(string.Empty, new CustomerEntitlement().GetIssuedDateErrorMessage());
        }

        [Fact]
        public void GetAllLicencesExpiredMessage_IsEmptyWhileOneLicenceIsValid()
        {
            // S2 expires today (0 days) and still counts as valid, so one live licence is enough
            // to keep the message empty although S1 ended five days ago.
            var entitlement = new CustomerEntitlement
            {
                SoftwareEntitlements = new List<SoftwareEntitlement> { Software("S1", -5), Software("S2", 0) }
            };

            Assert.Equal(string.Empty, entitlement.GetAllLicencesExpiredMessage());
        }

        [Fact]
        public void GetAllLicencesExpiredMessage_ListsEveryExpiredLicenceInPluralWording()
        {
            var s1 = Software("S1", -5);
            var s2 = Software("S2", -1);
            var entitlement = new CustomerEntitlement { SoftwareEntitlements = new List<SoftwareEntitlement> { s1, s2 } };

            // The expected text is a header, a blank line, one "serial expired on date" line per
            // expired licence in list order with the date in the current culture's short form,
            // then a blank line and the closing line; lines end with "\r\n" on every platform, not
            // Environment.NewLine.
            Assert.Equal("Licences for MTD Submissions have expired:\r\n\r\n"
                + "S1 expired on " + s1.LicenceExpiryDate.ToShortDateString() + "\r\n"
                + "S2 expired on " + s2.LicenceExpiryDate.ToShortDateString() + "\r\n"
                + "\r\nPlease contact Sage to renew your licences.", entitlement.GetAllLicencesExpiredMessage());
        }

        [Fact]
        public void GetSingleLicenceExpiredMessage_UsesSingularWording()
        {
            // The singular message takes the licence as an argument, so a CustomerEntitlement with
            // no licences of its own is enough.
            var s1 = Software("S1", -3);

            Assert.Equal("Licence for MTD Submissions has expired:\r\n\r\n"
                + "S1 expired on " + s1.LicenceExpiryDate.ToShortDateString() + "\r\n"
                + "\r\nPlease contact Sage to renew your licence.", new CustomerEntitlement().GetSingleLicenceExpiredMessage(s1));
        }

        [Fact]
        public void SavedErrorString_TrimsEachErrorAndSeparatesWithBlankLine()
        {
            // With no SavedErrors the string is empty.
            Assert.Equal(string.Empty, new CustomerEntitlement().SavedErrorString);

            var entitlement = new CustomerEntitlement { SavedErrors = new List<string> { "  first  ", "second" } };
            var nl = Environment.NewLine;
            // Each entry is trimmed and followed by three Environment.NewLine sequences: "  first
            // " becomes "first" plus three newlines, and the last entry keeps its trailing
            // newlines too.
            Assert.Equal("first" + nl + nl + nl + "second" + nl + nl + nl, entitlement.SavedErrorString);
        }

        [Theory]
        [InlineData(-1, true)]
        [InlineData(0, false)]
        [InlineData(10, false)]
        public void HasExpiredAndDaysLeft_CountFromToday(int expiresInDays, bool expired)
        {
            // HasExpired is true only once the expiry date is before today: -1 has expired, while
            // 0 (today) and 10 have not.
            Assert.Equal(expired, Software("S", expiresInDays).HasExpired);
            // DaysLeftToExpire is the signed day difference from today, so an expiry one day ago
            // gives -1 and today gives 0.
            Assert.Equal(expiresInDays, new CustomerEntitlement { ExpiryDate = DateTime.Today.AddDays(expiresInDays) }.DaysLeftToExpire);
        }

        [Theory]
        [InlineData(2, true)]
        [InlineData(1, false)]
        [InlineData(3, false)]
        public void ModuleIsDisabledOnlyForStatus2(int status, bool disabled)
        {
            // Only status 2 disables a module; statuses 1 and 3 leave it enabled.
            Assert.Equal(disabled, new ModuleEntitlement { StatusID = status }.IsDisabled);
        }

        [Fact]
        public void BusinessId_JoinsAccountAndCombinedSerial_OrUnknown()
        {
            // A null entitlement gives "unknown" for both parts; otherwise the account number and
            // combined serial number are joined with a hyphen.
            Assert.Equal("unknown-unknown", BusinessIDHelper.GetBusinessId(null));
            Assert.Equal("12345-SN-9", BusinessIDHelper.GetBusinessId(new CustomerEntitlement { AccountNumber = "12345", CombinedSerialNumber = "SN-9" }));
        }
    }
}
