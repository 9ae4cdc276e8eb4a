/*
 * Obtains an ISubscriptionLicensingService built from a given ISLSConfig.
 */
namespace QuaviTia.CYDEVIA.SLS.Core
{
    public interface ISubscriptionLicensingServiceFactory
    {
        ISubscriptionLicensingService GetSubscriptionLicensingService(ISLSConfig config);
    }
}
