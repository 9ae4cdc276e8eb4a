namespace QuaviTia.CYDEVIA.SLS.Core
{
    /// <summary>
    /// This machine: its name and the hardware signature that entitlements are bound to.
    /// </summary>
    public class DeviceDescriptor
    {
        public string Name { get; set; }
        public string HardwareSignature { get; set; }
    }
}
