/*
 * Proxy for a native type whose factory fetches just one row. Items are wrapped as CompanyDetail,
 * and after the base initialisation the fetch method is swapped for the parameterless Fetch, so
 * the key passed to a fetch is ignored.
 */
namespace LanreMex.Cyralia
{
    using System;
    using System.ComponentModel.Composition;
    using System.Reflection;

    public class CompanyDetailProxy
        : TypeProxyViaFactory
    {
        protected override EntityObject CreateEntityObjectProtected(object nativeObject, System.Type nativeItemType, BaseTypeProxy proxy)
        {
            return new CompanyDetail(nativeObject, nativeItemType, proxy);
        }

        protected override void InitialiseProtected(EntitySettings settings)
        {
            // The base call must run first: it sets _FactoryType and _ItemFactory, and caches the
            // one-key Fetch that the next statement replaces.
            base.InitialiseProtected(settings);

            // CompanyDeatailSDO.Factory.Fetch has no params and fetches the single CompanyDetail row
            // which contains columns defined against the Company Information settings pages
            this._ItemFactoryFetch = this._FactoryType.GetMethod
                (
                "Fetch",
                BindingFlags.Public | BindingFlags.Instance,
                null,
                new Type[0],
                null
                );
        }

        protected override object FetchNativeItemProtected(DbKey primaryKey)
        {
            // primaryKey is never read, so any key returns the same single row.
            return _ItemFactoryFetch.Invoke(this._ItemFactory, new object[0]);
        }
    }
}
