/*
 * Factory-based proxy that wraps each native item in a TaxAccountPeriod and inherits all creation,
 * fetch and initialisation unchanged.
 */
namespace LanreMex.Cyralia
{
    using System.ComponentModel.Composition;

    public class TaxAccountPeriodProxy
        : TypeProxyViaFactory
    {
        protected override EntityObject CreateEntityObjectProtected(object nativeObject, System.Type nativeItemType, BaseTypeProxy proxy)
        {
            return new TaxAccountPeriod(nativeObject, nativeItemType, proxy);
        }
    }
}
