/*
 * Wraps a native item type and its collection type, both resolved by name from an assembly, and
 * turns their instances into EntityObject and EntityCollection wrappers. Initialise must run
 * first: it stores the settings, loads the assembly, resolves the two types and caches their
 * Update, Delete, Find, Add, Remove and AddNew members and the Query property. The create and
 * fetch paths go through protected virtual hooks whose base versions return null, so a subclass
 * supplies the native objects. Virtual hooks likewise supply the read-only, read-write and
 * friendly name lists that IncludeFieldName and GetFriendlyName use to filter fields and build
 * display names.
 */
using System;
using System.Reflection;
using System.Data;
using System.Collections;
using System.Collections.Generic;
using System.Linq;

namespace LanreMex.Cyralia
{
	public class BaseTypeProxy : ITypeProxy
	{
        /// <summary>
        /// GetDefaultFriendlyName checks these in array order and strips only the first match; the
        /// suffix list below works the same way.
        /// </summary>
        protected string[] _DiscardPrefixes = new string[] { "SL","PL", "NL", "STK", "SYS", "PC", "BL" };
        protected string[] _DiscardSuffixes = new string[] { "ID", "DbKey", "InSOP", "InPOP" };


        public string Name
        {
            get;
            protected set;
		}

		public const string PRIMARYKEY = "PrimaryKey";
        public const string OPLOCK = "OpLock";
		/// <summary>
		/// GetFriendlyName strips this before any lookup, so "X_Disp" and "X" get the same friendly
		/// name.
		/// </summary>
		public const string DISPLAY_SUFFIX = "_Disp";

		public const string CRMIDKey = "CRMID";
		public const string CRMParentIDKey = "CRMParentID";
		public const string IsNotUpdatingKey = "IsNotUpdating";

        protected EntitySettings _EntitySettings;
        protected Assembly _Assembly;

        /// <summary>
        /// Set by InitialiseProtected; internal protected so entity classes in this assembly can
        /// read the resolved item type off their proxy.
        /// </summary>
        internal protected Type _ItemType;
        internal protected Type _CollectionType;
        protected PropertyInfo _QueryProperty;

        internal protected MethodInfo _ItemUpdate;
        internal protected MethodInfo _ItemDeleteMethod;
        internal protected MethodInfo _CollectionFindMethod;
        internal protected MethodInfo _CollectionUpdateMethod;
        internal protected MethodInfo _CollectionRemoveMethod;
        internal protected MethodInfo _CollectionAddMethod;
        internal protected MethodInfo _CollectionAddNewMethod;

        protected Dictionary<string, string> _ForeignObjectNames;

	
		#region Create Empty Item

		internal object CreateNativeItem()
		{
			return CreateNativeItemProtected();
		}

		protected virtual object CreateNativeItemProtected ()
		{
			return null;
		}

		public EntityObject CreateItem ()
		{
			return CreateItemProtected () ;
		}

		/// <summary>
		/// Returns null rather than an empty wrapper when the native hook yields null, which the
		/// base hook always does.
		/// </summary>
		protected virtual EntityObject CreateItemProtected ()
		{
			EntityObject obj = null;
			object nativeObject = CreateNativeItemProtected () ;
			if(nativeObject != null)
			{
				obj = CreateEntityObjectProtected (nativeObject, _ItemType, this) ;
			}

			return obj;
		}

		public EntityObject CreateItem (object nativeObject)
		{
			EntityObject obj = null ;
			if(nativeObject != null)
			{
				obj = CreateEntityObjectProtected (nativeObject, _ItemType, this) ;
			}

			return obj;
		}

		protected virtual EntityObject CreateEntityObjectProtected(object nativeObject, Type nativeItemType, BaseTypeProxy proxy)
		{
			return new EntityObject(nativeObject, nativeItemType, proxy);
		}

		#endregion

		/// <summary>
		/// The raw key is wrapped in a DbKey before the fetch hook sees it.
		/// </summary>
		internal object FetchNativeItem(long primaryKey)
		{
            DbKey key = new DbKey(primaryKey);
            return FetchNativeItemProtected(key);
		}

        protected virtual object FetchNativeItemProtected(DbKey primaryKey)
		{
			return null;
		}

		/// <summary>
		/// Null when the hook finds nothing; otherwise CreateItem wraps the native object with this
		/// proxy.
		/// </summary>
		public EntityObject FetchItem(long primaryKey)
		{
			EntityObject returnValue = null;
			object nativeObject = FetchNativeItem(primaryKey);
			if(nativeObject != null)
			{
				returnValue = CreateItem(nativeObject);
			}

			return returnValue;
		}

		protected virtual object CreateEmptyNativeItemProtected ()
		{
			return null;
		}

		/// <summary>
		/// Unlike CreateItem, this wraps the native object even when the hook returns null.
		/// </summary>
		private EntityObject CreateEmptyItem ()
		{
			// Create a temporary object to store the fields in
			object itemTypeObject = CreateEmptyNativeItemProtected();

			return new EntityObject (itemTypeObject, _ItemType, this);
		}

		#region Create Empty Collection

		internal IEnumerable CreateNativeCollection ()
		{
			return CreateNativeCollectionProtected ();
		}

		protected virtual IEnumerable CreateNativeCollectionProtected ()
		{
			return null;
		}

		/// <summary>
		/// A missing Query property, a null native collection or an exception from the getter all
		/// leave the query null, and the collection is still built.
		/// </summary>
		public EntityCollection CreateCollection ()
		{
			IEnumerable nativeCollection = CreateNativeCollectionProtected () ;

			object nativeQuery = null;
			try
			{
				if(_QueryProperty != null)
				{
					nativeQuery = _QueryProperty.GetValue(nativeCollection, null);
				}
			}
			catch(Exception)
			{
				nativeQuery = null;
			}

			EntityCollection collection = CreateEntityCollectionProtected (nativeCollection, nativeQuery, _CollectionType, this);
			return collection;
		}

		/// <summary>
		/// A null _QueryProperty throws into the bare catch, so the outcome matches the overload
		/// above: a null query.
		/// </summary>
		public EntityCollection CreateCollection (IEnumerable nativeCollection)
		{
			object nativeQuery = null;
			try
			{
				nativeQuery = _QueryProperty.GetValue(nativeCollection, null);
			}
			catch
			{
				nativeQuery = null;
			}
			EntityCollection collection = CreateEntityCollectionProtected (nativeCollection, nativeQuery, _CollectionType, this);

			return collection;
		}

		protected virtual EntityCollection CreateEntityCollectionProtected (IEnumerable nativeCollection, object nativeQuery, Type nativeType, BaseTypeProxy proxy)
		{
			return new EntityCollection (nativeCollection, nativeQuery, _CollectionType, this);
		}

		#endregion

        /// <summary>
        /// The virtual setup runs first so that _ItemType is known before an empty item is built.
        /// </summary>
        internal void Initialise(EntitySettings settings)
        {
            InitialiseProtected(settings);

            CreateEmptyItem();
        }

        protected virtual void InitialiseProtected(EntitySettings settings)
        {
            _EntitySettings = settings;
            this.Name = settings.Name;

            // _ItemType must resolve, because the Update and Delete lookups below dereference it;
            // a missing collection type only leaves the collection members null.
            _Assembly = Assembly.LoadWithPartialName(settings.Assembly);

            // Get the Item Type
            _ItemType = _Assembly.GetType(settings.TypeName);
            // Get the Collection Type
            _CollectionType = _Assembly.GetType(settings.CollectionTypeName);

            // get the Update Method for an Item
            _ItemUpdate = _ItemType.GetMethod("Update", BindingFlags.Instance | BindingFlags.Public, null, new Type[] { }, null);

            // get the Delete Method for an Item
            _ItemDeleteMethod = _ItemType.GetMethod("Delete", BindingFlags.Instance | BindingFlags.Public, null, new Type[] { }, null);

            // Find and Update are matched with no parameters, but Remove and Add by name alone, so
            // the collection type must not overload them or the lookup throws outside the try
            // below.
            if (_CollectionType != null)
            {
                // get the Query Property for a Collection
                _QueryProperty = _CollectionType.GetProperty("Query");
                // get the Find method for collection
                _CollectionFindMethod = _CollectionType.GetMethod("Find", new Type[] { });
                // get the Update method for a Collection
                _CollectionUpdateMethod = _CollectionType.GetMethod("Update", new Type[] { });
                // get the Remove method for a Collection
                _CollectionRemoveMethod = _CollectionType.GetMethod("Remove");
                // get the Add methods for a Collection
                _CollectionAddMethod = _CollectionType.GetMethod("Add");

                // Any exception here, such as an ambiguous match, is swallowed and leaves AddNew
                // unresolved.
                try
                {
                    // We can not just do a GetMethod because it could be ambigues
                    // therefore we use the BindingFlags to define the search criteria
                    _CollectionAddNewMethod = _CollectionType.GetMethod("AddNew", BindingFlags.DeclaredOnly | BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic);
                    // No AddNew is declared on the collection type itself, so the search is
                    // retried with inherited members included.
                    if (_CollectionAddNewMethod == null)
                    {
                        _CollectionAddNewMethod = _CollectionType.GetMethod("AddNew", BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic);
                    }
                }
                catch (Exception)
                {
                    // Some entities (Like SalesInvoices) does not have an AddNew method
                    // so we just ignore the errors.
                }
            }
        }

        #region Helper Functions
        /// <summary>
        /// Names over 30 characters are dropped first, then NotifyDeleteHandler in any case. When a
        /// read-only list exists, a name must also be in that list, in the read-write list or among
        /// the foreign object names. With no read-only list, the read-write list is never
        /// consulted.
        /// </summary>
        protected virtual bool IncludeFieldName (string name)
        {
            bool include = name.Length <= 30;

            // Only included by Mux.
            if (include && String.Compare(name, "NotifyDeleteHandler", StringComparison.OrdinalIgnoreCase) == 0)
			{
				include = false;
			}
			// Foreign objects added to the all the entities.
			// Need to exclude if they don't appear in the readwrite array.
            if (include && this.ReadOnlyFieldNames != null)
            {
                // Each list property calls its virtual hook again on every access, and every match
                // here is exact and case-sensitive.
                include = ReadOnlyFieldNames.Contains(name) || (this.ReadWriteFieldNames != null && this.ReadWriteFieldNames.Contains(name)) ||
                    ForeignObjectNames.Keys.Contains(name);
            }

            return include;
        }

		/// <summary>
		/// The native type must expose a public instance Fields property; its value is wrapped in a
		/// new Fields object.
		/// </summary>
		internal static Fields GetFields (Type nativeType, object nativeObject)
		{
			PropertyInfo prop = nativeType.GetProperty ("Fields", BindingFlags.Public | BindingFlags.Instance);

			object nativeFields = prop.GetValue(nativeObject, null);

			Fields fields = new Fields (nativeFields);

			return fields;
		}

		private static string[] baseTypes = new string[] {"Sage.ObjectStore.PersistentObject","Sage.ObjectStore.MetaDataObject","Sage.Common.DataAccess.PersistentBusinessObject","Sage.Common.DataAccess.PersistableBusinessObject","Sage.Common.DataAccess.TransientBusinessObject"};

		/// <summary>
		/// Matches the exact full name against the fixed list, so a type derived from one of these
		/// does not match.
		/// </summary>
		private static bool IsBaseType (Type type)
		{
			return baseTypes.Contains(type.FullName);
		}

        /// <summary>
        /// Built on first access and then cached, mapping each foreign object's property name to
        /// its entity type name. If this is read before Initialise stores the settings, an empty
        /// map is cached and kept. A repeated property name makes Add throw.
        /// </summary>
        protected Dictionary<string, string> ForeignObjectNames
        {
            get
            {
                if (_ForeignObjectNames == null)
                {
                    _ForeignObjectNames = new Dictionary<string, string>();
                    if (_EntitySettings != null && _EntitySettings.ForeignObjects != null)
                    {
                        foreach (ForeignObject fo in _EntitySettings.ForeignObjects)
                        {
                            _ForeignObjectNames.Add(fo.PropertyName, fo.EntityTypeName);
                        }
                    }
                }

                return _ForeignObjectNames;
            }
        }

        #endregion

        #region Get/Set the closed collections of property names for entity

        protected virtual IEnumerable<string> GetReadWriteFieldNamesProtected()
        {
            return null;
        }

        /// <summary>
        /// Null, as the base hook returns, means there is no read-write list.
        /// </summary>
        internal IEnumerable<string> ReadWriteFieldNames
        {
            get
            {
                return this.GetReadWriteFieldNamesProtected();
            }
        }

        protected virtual IEnumerable<string> GetReadOnlyFieldNamesProtected()
        {
            return null;
        }

        /// <summary>
        /// Null, as the base hook returns, turns off list filtering in IncludeFieldName.
        /// </summary>
        internal IEnumerable<string> ReadOnlyFieldNames
        {
            get
            {
                return this.GetReadOnlyFieldNamesProtected();
            }
        }
        #endregion

        #region Friendly/Display Names
        protected virtual FriendlyNameDef[] GetFriendlyNamesProtected()
        {
            return null;
        }

        internal FriendlyNameDef[] FriendlyNames
        {
            get
            {
                return this.GetFriendlyNamesProtected();
            }
        }

        /// <summary>
        /// Returns the first definition whose name matches case-insensitively under the invariant
        /// culture; with no match or no list the result is an empty string.
        /// </summary>
        protected string GetCustomFriendlyName(string name)
        {
            string friendlyName = String.Empty;
            if (FriendlyNames != null)
            {
                foreach (FriendlyNameDef def in FriendlyNames)
                {
                    if (String.Compare(def.Name, name, StringComparison.InvariantCultureIgnoreCase) == 0)
                    {
                        friendlyName = def.FriendlyName;
                        break;
                    }
                }
            }

            return friendlyName;
        }

        /// <summary>
        /// Example: "SLAccountName_Disp" loses "_Disp" and, with no custom definition, becomes
        /// "Account Name". A custom definition set to an empty string also falls through to the
        /// default.
        /// </summary>
        protected string GetFriendlyName(string name)
        {
            // Strip the display suffix
			int pos;
			if(name.EndsWith (BaseTypeProxy.DISPLAY_SUFFIX))
			{
				pos = name.Length - BaseTypeProxy.DISPLAY_SUFFIX.Length ;
				name = name.Substring(0, pos);
			}

            string friendlyName = GetCustomFriendlyName(name);         

			if (String.IsNullOrEmpty(friendlyName))
            {
                friendlyName = GetDefaultFriendlyName(name);
            }

			return friendlyName;
		}

		#endregion

		#region DisplayNaming

        /// <summary>
        /// Traced: "SLAccountNameID" loses the prefix "SL" and then the suffix "ID", leaving
        /// "AccountName". A space goes before "N" because the previous character is a lowercase
        /// letter, giving "Account Name". Runs of capitals stay joined, so "VATRate" is unchanged,
        /// and a capital after a digit gets no space, so "Box1Total" is unchanged.
        /// </summary>
        protected string GetDefaultFriendlyName(string name)
        {
            foreach (string prefix in _DiscardPrefixes)
            {
                if (name.StartsWith(prefix))
                {
                    name = name.Substring(prefix.Length);
                    break;
                }
            }

            int pos;

            foreach (string suffix in _DiscardSuffixes)
            {
                if (name.EndsWith(suffix))
                {
                    pos = name.Length - suffix.Length;
                    name = name.Substring(0, pos);
                    break;
                }
            }

            string friendlyName = "";
            char prev = ' ';
            foreach(char c in name)
            {
                if (Char.IsUpper(c) && friendlyName.Length > 0 && !Char.IsUpper(prev) && Char.IsLetter(prev))
                {
                    // SLAccountName > SLAccount Name
                    friendlyName += " ";
                }

                friendlyName += c;
                prev = c;
            }

            return friendlyName;
        }

		#endregion
	}

	internal class RenamedDescriptor
	{
		public string OldName;
		public string NewName;

		internal RenamedDescriptor (string oldName, string newName)
		{
			OldName = oldName;
			NewName = newName;
		}
	}


    /// <summary>
    /// Pairs a field name with its display name; GetCustomFriendlyName matches Name
    /// case-insensitively.
    /// </summary>
    public class FriendlyNameDef
    {
        public string Name;
        public string FriendlyName;

        internal FriendlyNameDef(string name, string friendlyName)
        {
            this.Name = name;
            this.FriendlyName = friendlyName;
        }
    }
}
