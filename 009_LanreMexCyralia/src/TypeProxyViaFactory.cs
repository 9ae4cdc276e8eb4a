/*
 * Creates and fetches native items through singleton factory objects, found by name in _Assembly,
 * instead of calling constructors. InitialiseProtected resolves the item and collection factory
 * types from the settings. It reads each type's public static Factory property to get the instance
 * and caches the instance methods CreateNew, Fetch and IFactoryCreatableCreateNew. The create,
 * fetch and collection overrides only invoke these cached members, so initialisation must run
 * first. Subclasses may replace a cached member after calling the base.
 */
namespace LanreMex.Cyralia
{
    using System;
    using System.Collections;
    using System.Diagnostics.CodeAnalysis;
    using System.Reflection;

    public class TypeProxyViaFactory
        : BaseTypeProxy
    {
        protected Type _FactoryType;
        protected Type _CollectionFactoryType;

        protected object _ItemFactory;
        protected object _CollectionFactory;

        protected MethodInfo _ItemFactoryCreateNew;
        protected MethodInfo _ItemFactoryCreateEmpty;
        protected MethodInfo _ItemFactoryFetch;

        protected MethodInfo _CollectionFactoryCreateNew;

        protected override object CreateNativeItemProtected()
        {
            // This adds this SDO to the current session, until you save it - it is rolled back
            object result = _ItemFactoryCreateNew.Invoke(_ItemFactory, null);

            return result;
        }

        protected override object CreateEmptyNativeItemProtected()
        {
            // Passes null as the IParent argument, so the empty item is created without a parent.
            object result = _ItemFactoryCreateEmpty.Invoke(_ItemFactory, new object[] { null });
            return result;
        }

        protected override object FetchNativeItemProtected(DbKey primaryKey)
        {
            // Unwraps the key to its native object to match the DbKeyType parameter that Fetch was
            // chosen by.
            return _ItemFactoryFetch.Invoke(_ItemFactory, new object[] { primaryKey.NativeObject });
        }

        protected override IEnumerable CreateNativeCollectionProtected()
        {
            // The as cast yields null if CreateNew returns something that is not IEnumerable.
            IEnumerable result = _CollectionFactoryCreateNew.Invoke(_CollectionFactory, null) as IEnumerable;


            return result;
        }

        protected override void InitialiseProtected(EntitySettings settings)
        {
            base.InitialiseProtected(settings);

            // Assembly.GetType returns null for a name it cannot find, and the null checks below
            // then skip that factory.
            this._FactoryType = _Assembly.GetType(settings.FactoryTypeName);
            this._CollectionFactoryType = _Assembly.GetType(settings.CollectionFactoryTypeName);

            const BindingFlags BINDING_FLAGS = BindingFlags.Static | BindingFlags.Public;

            var noParamTypes = new Type[0];

            // With no factory type, the item fields stay null, and the item create and fetch
            // overrides cannot be used.
            if (this._FactoryType != null)
            {
                var factoryProperty = this._FactoryType.GetProperty("Factory", BINDING_FLAGS);
                // Factory is a static property, so it is read with a null target to get the shared
                // factory instance.
                this._ItemFactory = factoryProperty.GetValue(null, null);
                this._ItemFactoryCreateNew = this._FactoryType.GetMethod
                    (
                    "CreateNew",
                    BindingFlags.Public | BindingFlags.Instance,
                    null,
                    noParamTypes,
                    null
                    );

                var fetchParams = new[] { NativeTypes.DbKeyType };
                // The overload is matched on its exact single DbKeyType parameter. If there is no
                // match, the field is left null.
                this._ItemFactoryFetch = this._FactoryType.GetMethod
                    (
                    "Fetch",
                    BindingFlags.Public | BindingFlags.Instance,
                    null,
                    fetchParams,
                    null
                    );

                var createEmptyParams = new[] { NativeTypes.IParentType };
                this._ItemFactoryCreateEmpty = this._FactoryType.GetMethod
                    (
                    "IFactoryCreatableCreateNew",
                    BindingFlags.Public | BindingFlags.Instance,
                    null,
                    createEmptyParams,
                    null
                    );
            }

            if (this._CollectionFactoryType != null)
            {
                var collectionFactoryProperty = this._CollectionFactoryType.GetProperty("Factory", BINDING_FLAGS);
                this._CollectionFactory = collectionFactoryProperty.GetValue(null, null);
                this._CollectionFactoryCreateNew = this._CollectionFactoryType.GetMethod
                    (
                    "CreateNew",
                    BindingFlags.Public | BindingFlags.Instance,
                    null,
                    noParamTypes,
                    null
                    );
            }
        }
    }
}
