using System;
using System.Collections.Generic;
using System.Linq;

namespace LanreMex.Interfaces
{
    /// <summary>
    /// Class to hold the data from the Sage Entitlement API call. SoftwareId, SoftwareSerialNumber, SoftwareVersion and EntitlementExpiry are the 
    /// fields of interest.
    /// </summary>
    public class SoftwareEntitlement
    {
        private static readonly Logger _logger = Logger.CreateLogger(typeof(SoftwareEntitlement));

        private string _softwareName;
        private List<ModuleEntitlement> _modules;

        public SoftwareEntitlement()
        {
        }

        /// <summary>
        /// ID actually from the number 10 (or 11) digit. That ID dictates the product.
        /// </summary>
        public string SoftwareSerialNumber { get; set; }

        /// <summary>
        /// Points to which schema we should be using
        /// </summary>
        public string SoftwareID { get; set; }

        /// <summary>
        /// Attempts to get the name of the software.
        /// </summary>
        public string SoftwareName
        {
            get
            {
                if (string.IsNullOrEmpty(_softwareName))
                {
                    // Caches the looked-up name; while it stays null or empty the lookup runs
                    // again on each read.
                    _softwareName = SoftwareEntitlement.GetSoftwareName(this.SoftwareID);
                }
                return _softwareName;
            }
            set
            {
                _softwareName = value;
            }
        }
        /// <summary>
        /// Litcenced version
        /// </summary>
        public string SoftwareVersion { get; set; }

        /// <summary>
        /// Check that it is numeric so it tells which company has this licence originally - it assumes all licences are for the same company though.
        /// </summary>
        public string AccountNumber { get; set; }

        /// <summary>
        /// Warning message comes up from the current date (not the licence default)
        /// </summary>
        public DateTime EntitlementExpiry { get; set; }

        /// <summary>
        /// Date from which the software is valid
        /// </summary>
        public DateTime ValidFrom { get; set; }

        /// <summary>
        /// The expiry date of the licence
        /// </summary>
        public DateTime LicenceExpiryDate { get; set; }

        public List<ModuleEntitlement> Modules
        {
            // Created on first read, so this property never returns null.
            get { return _modules ?? (_modules = new List<ModuleEntitlement>()); }
        }

        public bool HasExpired
        {
            get
            {
                // Compared against today's date, so a licence stays valid through its whole expiry
                // day.
                return DateTime.Today > this.LicenceExpiryDate;
            }
        }

        private static string GetSoftwareName(string softwareID)
        {
            string name = null;
            return name;
        }
    }
}
