/*
 * Factory-based proxy that only changes how each native item is wrapped, making it a VATReturn.
 */
namespace LanreMex.Cyralia
{
    using System.ComponentModel.Composition;

    public class VATReturnProxy
        : TypeProxyViaFactory
    {
        protected override EntityObject CreateEntityObjectProtected(object nativeObject, System.Type nativeItemType, BaseTypeProxy proxy)
        {
            return new VATReturn(nativeObject, nativeItemType, proxy);
        }
    }
}
