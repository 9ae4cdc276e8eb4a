namespace LanreMex.X3.framework
{
    /// <summary>
    /// The adapter's key of a VAT period (VATPeriod.Identifier): the VAT entry number in the ERP,
    /// with the status label and version read with it.
    /// </summary>
    public class PeriodIdentifier
    {
        public int id;
        public string NumPeriod;
        public string X3Identifier;
        public string status;
        public string version;
    }
}
