/*
 * Reads one company's DalleNex data files under a single data path and turns them into the host's
 * company, VAT period and VAT return objects. Each read opens a record file (MTACENT for company
 * details, MTAVATRT for VAT returns, MTAVER for the data version), takes the first record or walks
 * all of them, and closes the file in a finally block, so no file stays open between calls.
 * IncludeInAvailable screens a company for listing, ReadAvailableVatPeriods builds the unfiled
 * periods, and GetVatReturn finds a return again by matching a period's start and end dates, so
 * the two date conversions in DranovanHelper must stay inverse of each other.
 */
using System;
using System.Collections.Generic;
using DalleNex;
using LanreMex.Interfaces;

namespace LanreMex.DRANOVAN
{
    interface IDranovanCompany
    {
        /// <summary>
        /// Return whether we want this company in the options and gather the company name.
        /// </summary>
        /// <param name="companyName">Company name.</param>
        /// <param name="logger">Logger.</param>
        /// <returns>True if we should include it.</returns>
        bool IncludeInAvailable(out string companyName, Logger logger);

        /// <summary>
        /// Return a list of available VAT periods.
        /// </summary>
        /// <returns>VAT periods, empty if should be excluded (or problem).</returns>
        List<VATPeriod> ReadAvailableVatPeriods();

        /// <summary>
        /// Given VAT period, return VAT return.
        /// </summary>
        /// <param name="vatPeriod"></param>
        /// <returns>VAT return boxes, or null if not found.</returns>
        CompanyVATReturnBoxes GetVatReturn(VATPeriod vatPeriod);

        string GetVatNumber();

        /// <summary>
        /// Returns the company record's lNextBatch value, or 0 when the file can't be read;
        /// AvailableCompanies keeps the DAT folder with the highest value.
        /// </summary>
        int GetLatestBatchNumber();

        /// <summary>
        /// Returns the raw version text, or empty when the version file can't be read, which
        /// CheckVersionNumber then reports as unreadable.
        /// </summary>
        string GetDataVersion();
    }

    /// <summary>
    /// Company wrapper.
    /// Manages the interface to DRANOVAN and company specifics.
    /// </summary>
    class DranovanCompany : IDranovanCompany
    {
        /// <summary>
        /// Folder holding the company's data files; every Open call in this class is given this
        /// path.
        /// </summary>
        private readonly string _dataPath;

        public DranovanCompany(string sDataPath)
        {
            _dataPath = sDataPath;
        }

        /// <summary>
        /// Return the company name.
        /// </summary>
        /// <param name="logger">Logger.</param>
        /// <returns>True to include, false otherwise.</returns>
        public bool IncludeInAvailable(out string companyName, Logger logger)
        {
            // Starts as included; each check below can only set it to true, so one failed check is
            // enough to exclude the company.
            var bExclude = false;
            IMTACENT cent = new MTACENT();
            try
            {
                // If Open or FindFirst throws, the catch excludes the company with an empty name,
                // and the finally still calls Close.
                cent.Open(_dataPath, "", btrOpen.Normal, eTrxIDs.eTrxNone);
                cent.FindFirst(btrLock.None);
                companyName = cent.sName;

                // Check conditions to exclude particular data files in particular circumstances.
                //     a. Company is unnamed.
                //     b. Company belongs to demo data.
                //     c. Company belongs to Irish company.
                //     d. Company is consolidated set.
                //     e. Company is not a VAT registered company.
                //     f. Company data version is unreadable or too low.

                ExcludeCompanyForReason(string.IsNullOrWhiteSpace(companyName),
                                 "Unnamed company excluded (usually the company has never been opened).",
                                 ref bExclude, logger);

                // The checks don't stop at the first failure: each one runs in turn, so a company
                // failing several of them logs one Info line per reason.
                ExcludeCompanyForReason(DranovanHelper.IsDemoCompany(cent),
                                          companyName, "this is a demo company",
                                          ref bExclude, logger);

                ExcludeCompanyForReason(DranovanHelper.IsIrishCompany(cent),
                                          companyName, "this is an Irish company",
                                          ref bExclude, logger);

                ExcludeCompanyForReason(DranovanHelper.IsConsolidatedCompany(cent),
                                          companyName, "this is a consolidated company",
                                          ref bExclude, logger);

                ExcludeCompanyForReason(!DranovanHelper.IsVatRegisteredCompany(cent),
                                         companyName, "this is not a VAT registered company",
                                         ref bExclude, logger);

                // Runs last and reads the separate version file, so it is still attempted for a
                // company already excluded above.
                ExcludeCompanyForReason(CheckVersionNumber(),
                                         companyName,
                                         ref bExclude, logger);
            }
            catch (Exception e)
            {
                // companyName is an out parameter and must be assigned on this path too.
                companyName = string.Empty;
                bExclude = true;
            }
            finally
            {
                cent.Close();
            }
            return !bExclude;
        }

        /// <summary>
        /// Base overload: logs the reason at Info and marks the company excluded; a false exclude
        /// leaves companyExcluded as it was rather than resetting it.
        /// </summary>
        private void ExcludeCompanyForReason(
            bool exclude, string reason, ref bool companyExcluded, Logger logger)
        {
            if (!exclude)
                return;
            logger.Info(reason);
            companyExcluded = true;
        }

        /// <summary>
        /// Wraps the reason with the company name; for a company named Test and the reason "this is
        /// a demo company" it logs "Company excluded: Test (this is a demo company).".
        /// </summary>
        private void ExcludeCompanyForReason(
            bool exclude, string companyName, string reason,
            ref bool companyExcluded, Logger logger)
        {
            ExcludeCompanyForReason(exclude, string.Format("Company excluded: {0} ({1}).",
                                                     companyName, reason), ref companyExcluded, logger);
        }

        /// <summary>
        /// Turns a version check result into an exclusion, using the result's own message as the
        /// reason; a Valid result excludes nothing.
        /// </summary>
        private void ExcludeCompanyForReason(
            VersionNumberCheckResult verNoResult, string companyName,
            ref bool companyExcluded, Logger logger)
        {
            ExcludeCompanyForReason(!verNoResult.Valid(), companyName, verNoResult.InvalidMessage(),
                                                            ref companyExcluded, logger);
        }

        private VersionNumberCheckResult CheckVersionNumber()
        {
            var dataVersion = GetDataVersion();
            // The version is parsed part by part, independent of culture, so "6.3" counts as lower
            // than 6.26.
            if (!TryParseVersion(dataVersion, out var version))
                return new VersionNumberCheckResult(
                    VersionNumberCheckResult.ValidType.UnableToReadVersionNumber);
            // Version.Parse reads the minimum as major 6, minor 26, so data version 6.26 or 6.26.1
            // passes and 6.25 gives VersionNumberTooLow.
            return new VersionNumberCheckResult(version >= Version.Parse(Adapter.MinimumDataVersion)
                                ? VersionNumberCheckResult.ValidType.Valid
                                : VersionNumberCheckResult.ValidType.VersionNumberTooLow);
        }

        private static bool TryParseVersion(string text, out Version version)
        {
            version = null;
            if (string.IsNullOrWhiteSpace(text))
                return false;
            text = text.Trim();
            // System.Version needs at least two parts, so a bare number gets ".0" appended: "7"
            // becomes 7.0 and passes, while "6,26" becomes "6,26.0" and fails to parse, giving
            // UnableToReadVersionNumber.
            return Version.TryParse(text.Contains(".") ? text : text + ".0", out version);
        }

        /// <summary>
        /// Return a list of available VAT periods.
        /// </summary>
        /// <returns>List of VAT periods.</returns>
        public List<VATPeriod> ReadAvailableVatPeriods()
        {
            // open VAT returns file and collect the unfiled returns
            var returns = new List<VATPeriod>();
            IMTAVATRT vatReturns = new MTAVATRT();
            // Identifiers are numbered 1, 2, 3 in the order qualifying records are met during this
            // call; GetVatReturn ignores them and matches on dates instead.
            var counter = 0;
            // There is no catch here: a read error reaches the caller after the finally has closed
            // the file.
            try
            {
                vatReturns.Open(_dataPath, "", btrOpen.Normal, eTrxIDs.eTrxNone);
                // Searching key 1 with an empty value, then FindFirst and FindNext, walks the
                // records one at a time until FindNext returns false.
                vatReturns.SearchByKey1(string.Empty);
                var found = vatReturns.FindFirst(btrLock.None);
                while (found)
                {
                    // Keeps only returns that are not cancelled, have a reference number and have
                    // no filed date (a dDateFiled of 0).
                    if (vatReturns.sVATCancelled != "Y" && vatReturns.sRefNum.Length > 0 && vatReturns.dDateFiled == 0)
                    {
                        var dtStartDate = DranovanHelper.ReadDranovanDate(vatReturns.dStartDate);
                        var dtEndDate = DranovanHelper.ReadDranovanDate(vatReturns.dEndDate);
                        // A stored date of 0 converts to 30 December 1899, and a value that can't
                        // be converted comes back as EarliestDate itself; both fail this strict
                        // greater-than test, so such periods are skipped.
                        if (dtStartDate > DranovanHelper.EarliestDate && dtEndDate > DranovanHelper.EarliestDate)
                        {
                            var period = new VATPeriod
                                             {
                                                 StartDate = dtStartDate,
                                                 EndDate = dtEndDate,
                                                 IsSubmitted = false,
                                                 Identifier = ++counter
                                             };
                            returns.Add(period);
                        }
                    }
                    found = vatReturns.FindNext(btrLock.None);
                }
            }
            finally
            {
                vatReturns.Close();
            }
            return returns;
        }

        /// <summary>
        /// Return a set of VAT return boxes.
        /// </summary>
        /// <param name="vatPeriod"></param>
        /// <returns>VAT returns in CompanyVATReturnBoxes, possibly empty, null if bad vatPeriod.</returns>
        public CompanyVATReturnBoxes GetVatReturn(VATPeriod vatPeriod)
        {
            // A null period gives null, while a period with no matching record gives an empty
            // boxes object.
            if (vatPeriod == null)
                return null;

            var companyVatReturns = new CompanyVATReturnBoxes();

            // Converts back to stored whole-day numbers; for example 1 January 2020 becomes 43831,
            // and any time of day is dropped by the int cast in GetDranovanDate.
            var iStartDate = DranovanHelper.GetDranovanDate(vatPeriod.StartDate);
            var iEndDate = DranovanHelper.GetDranovanDate(vatPeriod.EndDate);

            IMTAVATRT vatReturns = new MTAVATRT();
            try
            {
                vatReturns.Open(_dataPath, "", btrOpen.Normal, eTrxIDs.eTrxNone);
                vatReturns.SearchByKey1(string.Empty);
                var found = vatReturns.FindFirst(btrLock.None);
                while (found)
                {
                    // Unlike ReadAvailableVatPeriods, the filed date isn't tested here, so a filed
                    // return with the same start and end dates also matches.
                    if (vatReturns.sVATCancelled == "Y" || vatReturns.sRefNum.Length <= 0 ||
                        vatReturns.dStartDate != iStartDate ||
                        vatReturns.dEndDate != iEndDate)
                    {
                        found = vatReturns.FindNext(btrLock.None);
                        continue;
                    }

                    // Boxes 1 to 9 are taken by index from the submitted values of the matched
                    // record.
                    companyVatReturns.Box1 = vatReturns.get_cVATValuesSubmitted(1);
                    companyVatReturns.Box2 = vatReturns.get_cVATValuesSubmitted(2);
                    companyVatReturns.Box3 = vatReturns.get_cVATValuesSubmitted(3);
                    companyVatReturns.Box4 = vatReturns.get_cVATValuesSubmitted(4);
                    companyVatReturns.Box5 = vatReturns.get_cVATValuesSubmitted(5);
                    companyVatReturns.Box6 = vatReturns.get_cVATValuesSubmitted(6);
                    companyVatReturns.Box7 = vatReturns.get_cVATValuesSubmitted(7);
                    companyVatReturns.Box8 = vatReturns.get_cVATValuesSubmitted(8);
                    companyVatReturns.Box9 = vatReturns.get_cVATValuesSubmitted(9);

                    // Stops at the first match, so if several uncancelled records share the dates,
                    // the first one reached supplies the boxes.
                    break;
                }
            }
            finally
            {
                vatReturns.Close();
            }

            return companyVatReturns;
        }

        /// <summary>
        /// Return the VAT number.
        /// </summary>
        /// <returns></returns>
        public string GetVatNumber()
        {
            string retVal;

            IMTACENT cent = new MTACENT();
            try
            {
                cent.Open(_dataPath, "", btrOpen.Normal, eTrxIDs.eTrxNone);
                cent.FindFirst(btrLock.None);
                retVal = cent.sCoVatNum;
            }
            catch (Exception e)
            {
                // On any read failure the VAT number is returned empty and the exception is not
                // passed on.
                retVal = string.Empty;
            }
            finally
            {
                cent.Close();
            }

            return retVal;
        }

        /// <summary>
        /// Return the latest batch number.
        /// </summary>
        /// <returns></returns>
        public int GetLatestBatchNumber()
        {
            int retVal;

            IMTACENT cent = new MTACENT();
            try
            {
                cent.Open(_dataPath, "", btrOpen.Normal, eTrxIDs.eTrxNone);
                cent.FindFirst(btrLock.None);
                retVal = cent.lNextBatch;
            }
            catch (Exception e)
            {
                retVal = 0;
            }
            finally
            {
                cent.Close();
            }

            return retVal;
        }

        /// <summary>
        /// Return the version number of the data file.
        /// </summary>
        /// <returns></returns>
        public string GetDataVersion()
        {
            string retVal;

            IMTAVER ver = new MTAVER();
            try
            {
                ver.Open(_dataPath, "", btrOpen.Normal, eTrxIDs.eTrxNone);
                ver.FindFirst(btrLock.None);
                // Only the first version record is read.
                retVal = ver.sVer;
            }
            catch (Exception e)
            {
                retVal = string.Empty;
            }
            finally
            {
                ver.Close();
            }

            return retVal;
        }
    }
}
