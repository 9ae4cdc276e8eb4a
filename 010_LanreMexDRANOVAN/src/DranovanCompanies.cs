/*
 * Hands out DranovanCompany wrappers for data paths and unlocks the DalleNex data library once,
 * before the first wrapper is built. Each call creates a new wrapper, and nothing is cached per
 * path.
 */
using System;
using DalleNex;
using LanreMex.Interfaces;
using System.Diagnostics;

namespace LanreMex.DRANOVAN
{
    interface IDranovanCompanies
    {
        DranovanCompany GetCompany(string dataPath);
    }

    /// <summary>
    /// Provides DranovanCompany instances, unlocking the data library on first use.
    /// </summary>
    class DranovanCompanies : IDranovanCompanies
    {
        private readonly Logger _logger;

        private bool Unlocked { get; set; }

        internal DranovanCompanies(Logger logger)
        {
            _logger = logger;
        }

        public DranovanCompany GetCompany(string dataPath)
        {
            if (!Unlocked)
            {
                try
                {
                    _logger.Debug("Opening DranovanDbLib version: " + DBLibrary.LibraryVersion);
                    DBLibrary.Unlock("{TASDBLIB-UNLOCK-KEY-PLACEHOLDER}");
                }
                catch (Exception exc)
                {
                    _logger.Error("Failed to open the DranovanDbLib component: " + exc.Message);
                    throw ;
                }

                // Set only after Unlock succeeds, so a failed unlock is logged and rethrown, and
                // the next GetCompany call tries to unlock again.
                Unlocked = true;
            }

            return new DranovanCompany(dataPath);
        }
    }
}
