/*
 * Holds one licensed module's name, registration details, licensed version and status. A StatusID
 * of 2 counts as disabled.
 */
using System;

namespace LanreMex.Interfaces
{
    /// <summary>
    /// Contains the list of licenced modules. The fields of interest are StatusID, Name and LicensedVersion
    /// </summary>
    public class ModuleEntitlement
    {
        public const string MTDBRIDGE_UTILITY_MODULE_NAME = "QuaviTia.MMD.200.MTDUtilityBridgeApp";
        private const int DISABLED_STATUS = 2;

        public string Name { get; set; }

        public DateTime RegistrationDate { get; set; }

        public string SupportAccountCompanyName { get; set; }

        public string LicensedVersion { get; set; }

        public int StatusID { get; set; }

        /// <summary>
        /// Never returns null: a null Name is replaced with an empty string on the object itself,
        /// so calling ToString can change Name.
        /// </summary>
        public override string ToString()
        {
            if(string.IsNullOrEmpty(Name))
            {
                Name = string.Empty;
            }
            return this.Name;
        }

        public bool IsDisabled
        {
            get
            {
                return StatusID == DISABLED_STATUS;
            }
        }
    }
}
