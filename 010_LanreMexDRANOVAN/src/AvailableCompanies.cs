using System;
using System.Collections.Generic;
using System.IO;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using System.Linq;
using System.Linq.Expressions;
using Microsoft.Win32;
using LanreMex.Interfaces;

namespace LanreMex.DRANOVAN
{
    internal interface IAvailableCompanies
    {
        /// <summary>
        /// Set/get the list of paths to look in for databases.
        /// </summary>
        List<string> DatabasePaths { get; set; }

        /// <summary>
        /// Return the number of companies.
        /// </summary>
        int Count { get; }

        /// <summary>
        /// Load companies.
        /// </summary>
        void Load();

        /// <summary>
        /// Return the companies.
        /// </summary>
        /// <returns></returns>
        List<AvailableCompany> GetCompanies();

        /// <summary>
        /// Return whether a company exists.
        /// </summary>
        /// <returns></returns>
        bool CompanyExists(AvailableCompany company);
    }

    /// <summary>
    /// Support company availability.
    /// </summary>
    internal class AvailableCompanies : IAvailableCompanies
    {
        private readonly IDranovanCompanies _dranovanCompanies;
        private readonly Logger _logger;

        #region Properties

        public List<string> DatabasePaths { get; set; }

        public int Count
        {
            get { return _companies.Count; }
        }

        #endregion

        private List<AvailableCompany> _companies = new List<AvailableCompany>();

        internal AvailableCompanies(IDranovanCompanies dranovanCompanies, Logger logger)
        {
            _dranovanCompanies = dranovanCompanies;
            _logger = logger;
            DatabasePaths = GetDatabasePath();
        }

        /// <summary>
        /// Populate the _companies collection with the databases and details available.
        /// </summary>
        public void Load()
        {
            var noDataPath = true;
            var noDirs = true;
            var noValidDirs = true;
            var noCompany = true;

            // A fresh list is built on every load, so any list obtained earlier from GetCompanies
            // no longer reflects later loads.
            _companies = new List<AvailableCompany>();

            // A check to filter the same company
            var companyPathList = new List<string>();
            
            foreach (var sPath in DatabasePaths)
            {
                // A registry value or default that is blank or names a missing directory is
                // skipped, so one of the two install locations can be absent without an error.
                if (string.IsNullOrWhiteSpace(sPath))
                    continue;

                if (!Directory.Exists(sPath))
                    continue;

                noDataPath = false;

                // Check for databases
                var targetPaths = Directory.GetDirectories(sPath);
                foreach (var targetPath in targetPaths)
                {
                    // Skip the same company (For being added later in some cases)
                    if (companyPathList.Contains(targetPath))
                        continue;

                    // This flag is cleared for any subfolder, so noValidDirs only reports a data
                    // root with no subfolders at all.
                    noValidDirs = false;

                    /*
                         * Directory structure per company
                         * =====================================
                         * My Documents
                         *     + DRANOVAN
                         *               + C004623
                         *     		    + DAT0000015
                         * 			+ DAT0000081
                         * 			+ DAT0000085
                         * 			+ DAT0000086
                         * 			+ DAT0000088
                         * 			+ DAT0000090
                         * 			+ DAT0000095
                         * 			+ DAT0000097
                         * 			+ DAT0000098
                     	    
                     *  Directory structure for DRANOVAN200 onwards:
                     *  =======================================
                     *  
                     *  My Documents
                     *      + DRANOVAN
                     *           + Accounts
                     *                 + C004623
                     *                      + DAT0000015
                     *                      + DAT0000081
                     *                           ...
                     * 
                    */

                    // Check for the Accounts directory in the targetPath directory.
                    string accountsPath = Path.Combine(targetPath, "Accounts");
                    // When an Accounts folder exists, it counts as a company only if its MTACENT.B
                    // file is there; otherwise the whole target folder is skipped, including its
                    // DAT folders.
                    if (Directory.Exists(accountsPath))
                    {
                        //Check if it's DRANOVAN200 (This'll exist in DRANOVAN200 only)
                        var accountsFilePath = Path.Combine(accountsPath, "MTACENT.B");
                        if (!File.Exists(accountsFilePath))
                            continue;

                        // So don't need to process this folder again because FOUND
                        companyPathList.Add(accountsPath);
                    }

                    // This scan of DAT folders runs on the target folder itself, not on the
                    // Accounts folder.
                    var dataPaths = Directory.GetDirectories(targetPath);
                    var latestDataPath = string.Empty;
                    var latestBatchNo = 0;
                    foreach (var dataPath in dataPaths)
                    {
                        var sDir = new DirectoryInfo(dataPath).Name;

                        // The name must be exactly DAT followed by seven digits, for example
                        // DAT0000081; other names are ignored.
                        if (Regex.IsMatch(sDir, "^DAT[0123456789]{7}$"))
                        {
                            var dranovanCompany = _dranovanCompanies.GetCompany(dataPath);

                            // Get the batch number with the one created last
                            var batchNumberOfTheLatestCompanyPath = dranovanCompany.GetLatestBatchNumber();
                            // The comparison uses >=, so when batch numbers tie, or all reads fail
                            // and return 0, the DAT folder listed last wins.
                            if (batchNumberOfTheLatestCompanyPath >= latestBatchNo)
                            {
                                latestBatchNo = batchNumberOfTheLatestCompanyPath;
                                latestDataPath = dataPath;
                            }
                        }
                    }
                    // add only the last created company directory of the DRANOVAN company into the list
                    // So don't need to process this folder again because FOUND
                    if (!string.IsNullOrEmpty(latestDataPath))
                        companyPathList.Add(latestDataPath);
                }
            }

            // Every recorded path is opened once more here; duplicate paths are dropped later in
            // AddCompany.
            foreach (var dataPath in companyPathList)
            {
                noDirs = false;

                // Process all the DAT directories under one company folder(accountsPath)
                var dranovanCompany = _dranovanCompanies.GetCompany(dataPath);
                if (dranovanCompany.IncludeInAvailable(out var sName, _logger))
                {
                    noCompany = false;
                    AddCompany(sName, dataPath);
                }
            }

            // The checks run in this order so that only the earliest failing stage is reported,
            // and a blocking message box is shown only when nothing usable was found.
            if (noDataPath)
                ReportNoData("No location for the DRANOVANBooks company data could be",
                    "found. Check that DRANOVANBooks has been installed.");
            else if (noValidDirs)
                ReportNoData("The DRANOVANBooks data directory contains no companies.",
                    "Check that DRANOVANBooks has been installed.");
            else if (noDirs)
                ReportNoData("No company data could be found. Check that DRANOVANBooks",
                    "has been installed and companies have been created.");
            else if (noCompany)
                ReportNoData("No valid company data could be found. See the product documentation",
                    "for the reasons why some DRANOVANBooks companies aren't included.");
        }

        private void ReportNoData(params string[] messageLines)
        {
            if (messageLines.Length == 0)
                return;

            var sMessage = string.Empty;

            // Build the lines into a block of text.
            foreach (var sLine in messageLines)
            {
                // A newline is added only once some text exists, so blank leading lines do not
                // start the message with a line break.
                if (!string.IsNullOrWhiteSpace(sMessage))
                    sMessage += Environment.NewLine;
                sMessage += sLine.Trim();
            }

            var sTitle = "Can't find DRANOVANBooks data";

            // Newlines are swapped for spaces so the log entry stays on one line.
            _logger.Warn(sMessage.Replace(Environment.NewLine, " "));

            MessageBox.Show(sMessage, sTitle);
        }

        /// <summary>
        /// Return a list of companies.
        /// </summary>
        /// <returns></returns>
        public List<AvailableCompany> GetCompanies()
        {
            return _companies;
        }

        /// <summary>
        /// Return possible paths to databases.
        /// </summary>
        /// <returns></returns>
        private List<string> GetDatabasePath()
        {
            // Both paths are always in the list, even when the registry holds no value, because
            // each falls back to a fixed default.
            var retVal = new List<string> {GetTasbooksDatabasePath(), GetPacioliDatabasePath()};
            return retVal;
        }

        private string GetTasbooksDatabasePath()
        {
            return GetDataPathFromRegistry(@"HKEY_LOCAL_MACHINE\SOFTWARE\DRANOVAN\DRANOVANBooks", "DataPath",
                @"C:\ProgramData\DRANOVAN\DRANOVANBooks"
                );
        }

        private string GetPacioliDatabasePath()
        {
            return GetDataPathFromRegistry(@"HKEY_LOCAL_MACHINE\SOFTWARE\DRANOVAN\DRANOVANBooks for Accountants", "DataPath",
                @"C:\ProgramData\DRANOVAN\DRANOVANBooks for Accountants"
            );
        }

        private string GetDataPathFromRegistry(string regPath, string regKey, string defaultValue)
        {
            // Registry.GetValue returns null when the key is missing and the default when the
            // value is missing; both are caught by the empty check below.
            var sPath = (string)Registry.GetValue(regPath, regKey, defaultValue);

            if (string.IsNullOrEmpty(sPath))
            {
                sPath = defaultValue;
            }

            return sPath;
        }

        private AvailableCompany NewCompany(string sName, string sPath)
        {
            var retVal = new AvailableCompany {CompanyName = sName, Identifier = sPath};
            return retVal;
        }

        /// <summary>
        /// Add single data to return.
        /// </summary>
        /// <param name="sName">Company name</param>
        /// <param name="sDataPath">Data path</param>
        private void AddCompany(string sName, string sDataPath)
        {
            AddCompany(NewCompany(sName, sDataPath));
        }

        /// <summary>
        /// Add a company to the list.
        /// </summary>
        /// <param name="company"></param>
        private void AddCompany(AvailableCompany company)
        {
            // Companies with a blank name or path, or a path already listed, are silently dropped,
            // so each data path appears at most once.
            if (string.IsNullOrWhiteSpace(company.CompanyName))
                return;
            if (string.IsNullOrWhiteSpace(company.Identifier.ToString()))
                return;
            if (CompanyExists(company.Identifier.ToString()))
                return;
            _companies.Add(company);
        }

        public bool CompanyExists(AvailableCompany company)
        {
            return CompanyExists(company.Identifier.ToString());
        }

        private bool CompanyExists(string dataPath)
        {
            // The match is an exact, case-sensitive string comparison of paths.
            foreach (var c in _companies)
            {
                if (c.Identifier.ToString() == dataPath)
                    return true;
            }

            return false;
        }
    }
}
