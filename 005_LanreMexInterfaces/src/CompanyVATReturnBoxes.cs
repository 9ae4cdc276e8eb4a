/*
 * Carries the nine box amounts of one VAT return. CompanyVATReturn.Populate copies them one by one
 * into its own Box1 to Box9.
 */
namespace LanreMex.Interfaces
{
    public class CompanyVATReturnBoxes
    {
        #region "Public Properties"
        public decimal Box1 { get; set; }
        public decimal Box2 { get; set; }
        public decimal Box3 { get; set; }
        public decimal Box4 { get; set; }
        public decimal Box5 { get; set; }
        public decimal Box6 { get; set; }
        public decimal Box7 { get; set; }
        public decimal Box8 { get; set; }
        public decimal Box9 { get; set; }
        #endregion "Public Properties"
    }




}
