namespace QuaviTia.CYDEVIA.SLS.Core
{
    public class SLSEntitlementResponse : SLSResponse, ISLSEntitlementResponse
    {
        public ISLSEntitlement Entitlement { get; set; }
    }
}
