namespace QuaviTia.CYDEVIA.SLS.Core
{
    /// <summary>
    /// One registration of a licence on a machine.
    /// </summary>
    public interface ISLSSoftwareInstallation
    {
        string SoftwareID { get; }
        string SoftwareSerialNumber { get; }
        string SoftwareVersion { get; }
        string HardwareSignature { get; }
    }
}
