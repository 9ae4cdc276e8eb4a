namespace QuaviTia.CYDEVIA.SLS.Core
{
    public interface ISLSEntitlementResponse : ISLSResponse
    {
        ISLSEntitlement Entitlement { get; }
    }
}
