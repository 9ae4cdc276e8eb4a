namespace QuaviTia.CYDEVIA.SLS.Core
{
    public interface IDeviceService
    {
        DeviceDescriptor GetDeviceDescriptor();
    }
}
