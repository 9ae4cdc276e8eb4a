/*
 * Builds, reads and collects native items by reflection on the item and collection types
 * themselves, not through factory objects. InitialiseProtected runs after the base has set
 * _ItemType and _CollectionType. It caches the public parameterless constructors and the instance
 * Read method that takes the native key type. The other overrides only invoke those cached
 * members, so initialisation must come first. New and empty items both come from the same
 * constructor. A fetch is a new item filled by Read.
 */
namespace LanreMex.Cyralia
{
    using System;
    using System.Collections;
    using System.Reflection;

    public class TypeProxyNoFactory
        : BaseTypeProxy
    {
        protected ConstructorInfo _ItemConstructor;
        protected ConstructorInfo _CollectionConstructor;
        protected MethodInfo _ItemRead;

        protected override object CreateEmptyNativeItemProtected()
        {
            return _ItemConstructor.Invoke(null);
        }

        protected override object CreateNativeItemProtected()
        {
            return _ItemConstructor.Invoke(null);
        }

        protected override object FetchNativeItemProtected(DbKey primaryKey)
        {
            object result = this.CreateNativeItem();
            // Read fills the new object in place. Its return value is discarded and the same
            // object is returned.
            this._ItemRead.Invoke(result, new object[] { primaryKey.NativeObject });
            return result;
        }

        protected override IEnumerable CreateNativeCollectionProtected()
        {
            return _CollectionConstructor.Invoke(null) as IEnumerable;
        }

        protected override void InitialiseProtected(EntitySettings settings)
        {
            base.InitialiseProtected(settings);

            var noParamTypes = new Type[0];
            this._ItemConstructor = _ItemType.GetConstructor(BindingFlags.Public | BindingFlags.Instance, null, noParamTypes, null);

            var fetchParams = new[] { NativeTypes.DbKeyType };
            this._ItemRead = this._ItemType.GetMethod
                (
                "Read",
                BindingFlags.Public | BindingFlags.Instance,
                null,
                fetchParams,
                null
                );

            // With no collection type, _CollectionConstructor stays null.
            if (_CollectionType != null)
            {
                this._CollectionConstructor = _CollectionType.GetConstructor(BindingFlags.Public | BindingFlags.Instance, null, noParamTypes, null);
            }
        }
    }
}
