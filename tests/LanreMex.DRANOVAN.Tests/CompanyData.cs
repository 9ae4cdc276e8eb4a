/*
 * Builds company data folders for the DRANOVAN tests through the DalleNex record classes. Company
 * creates the folder and its base ISAM file, then inserts one MTACENT record with fixed defaults,
 * optionally overriding a single property by name. It then writes an optional MTAVER version
 * record and an empty MTAVATRT file. Return must run after Company, because it opens that MTAVATRT
 * file to insert one return record. Every create and insert is asserted, so a write failure fails
 * the calling test at once.
 */
using System;
using System.IO;
using DalleNex;
using Xunit;

namespace LanreMex.DRANOVAN.Tests
{
    /// <summary>
    /// Writes company data folders in the data library's files: the company settings (MTACENT),
    /// the data version (MTAVER) and the VAT returns (MTAVATRT).
    /// </summary>
    internal static class CompanyData
    {
        internal static string Company(string folder, string name, int nextBatch = 1, string version = "27.1",
                                       string field = null, string value = null)
        {
            Directory.CreateDirectory(folder);
            Assert.True(new ISAMFile().Create(folder));
            IMTACENT cent = new MTACENT();
            cent.Open(folder);
            cent.sName = name;
            // The VAT number is built from the name's length padded to nine digits, so "Alder Ltd"
            // (9 characters) gives "GB000000009".
            cent.sCoVatNum = "GB" + name.Length.ToString("000000000");
            cent.lNextBatch = nextBatch;
            cent.iCountryCode = 44;
            cent.sUseVAT = "Y";
            if (field != null)
            {
                // field must be an IMTACENT property name. The string value is converted to that
                // property's type, so "353" becomes the country code number.
                var property = typeof(IMTACENT).GetProperty(field);
                property.SetValue(cent, Convert.ChangeType(value, property.PropertyType));
            }
            Assert.True(cent.Insert());
            cent.Close();

            // A null version leaves out the MTAVER file entirely, which the filter tests treat as
            // an unreadable version.
            if (version != null)
            {
                Assert.True(new MTAVERFile().Create(folder));
                IMTAVER ver = new MTAVER();
                ver.Open(folder);
                ver.sKey = "VER";
                ver.sVer = version;
                Assert.True(ver.Insert());
                ver.Close();
            }
            // The return file is created empty here so that Return can open it and insert rows
            // later.
            Assert.True(new MTAVATRTFile().Create(folder));
            return folder;
        }

        /// <summary>Adds a VAT return whose boxes hold boxBase + box number.</summary>
        internal static void Return(string folder, int id, string refNum, DateTime start, DateTime end,
                                    decimal boxBase, string cancelled = "N", int dateFiled = 0)
        {
            IMTAVATRT vat = new MTAVATRT();
            vat.Open(folder);
            vat.lRecordId = id;
            vat.sRefNum = refNum;
            vat.sVATCancelled = cancelled;
            // Dates are stored as whole OLE Automation day numbers, and the cast drops any time of
            // day.
            vat.dStartDate = (int)start.ToOADate();
            vat.dEndDate = (int)end.ToOADate();
            vat.dDateFiled = dateFiled;
            // Box n holds boxBase + n, so a base of 100 gives 101 in box 1 and 109 in box 9.
            for (var box = 1; box <= 9; box++)
                vat.set_cVATValuesSubmitted(box, boxBase + box);
            Assert.True(vat.Insert());
            vat.Close();
        }
    }
}
