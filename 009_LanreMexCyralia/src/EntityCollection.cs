/*
 * Wraps a native collection and the query object that fills it, with every native member reached
 * through reflection. The query's Filters, Sorts, Max and AllowPaging properties are looked up
 * once in the static constructor and shared by all instances. Callers set filters, sorts and Max
 * on the query before enumerating. Enumeration hands each native item to the proxy, which turns it
 * into an EntityObject. When no query object is present the collection is transient: Sorts and Max
 * throw, and Filters gives a detached list.
 */
namespace LanreMex.Cyralia
{
    using System;
    using System.Collections;
    using System.Reflection;

    using LanreMex.Interfaces;

    /// <summary>
    /// A collection.
    /// </summary>
    public class EntityCollection : IEnumerable
    {
        #region Fields

        private static readonly Logger _logger = Logger.CreateLogger(typeof(EntityCollection));

        /// <summary>
        /// Resolved once against NativeTypes.QueryType and then read or written on each instance's
        /// NativeQueryObject.
        /// </summary>
        protected static PropertyInfo _QueryFiltersProperty = null;
        protected static PropertyInfo _QuerySortsProperty = null;
        protected static PropertyInfo _QueryMaxProperty = null;
        protected static PropertyInfo _QueryAllowPagingProperty = null;
        protected static PropertyInfo _CollectionQuery = null;

        /// <summary>
        /// In the shown code this is used only to name the type in the transient-collection error
        /// message.
        /// </summary>
        protected Type NativeType = null;

        /// <summary>
        /// Cache for the Filters wrapper, so repeated Filters.Add calls land in one list.
        /// </summary>
        private Filters _BaseFilters = null;

        #endregion

        #region Static Constructor
        static EntityCollection()
        {
            // GetProperty returns null when the query type has no public property of that name.
            _QueryFiltersProperty = NativeTypes.QueryType.GetProperty("Filters");
            _QuerySortsProperty = NativeTypes.QueryType.GetProperty("Sorts");
            _QueryMaxProperty = NativeTypes.QueryType.GetProperty("Max");
            _QueryAllowPagingProperty = NativeTypes.QueryType.GetProperty("AllowPaging");
        }
        #endregion

        #region Constructors & Destructors

        /// <summary>
        /// Initializes a new instance of the EntityCollection class.
        /// </summary>
        /// <param name="nativeObject">List of entity objects.</param>
        /// <param name="nativeQueryObject">Sage query used to populate list.</param>
        /// <param name="nativeType">List type.</param>
        /// <param name="proxy">the proxy instance</param>
        internal EntityCollection(IEnumerable nativeObject, object nativeQueryObject, Type nativeType, BaseTypeProxy proxy)
        {
            // A null nativeQueryObject makes the collection transient: Sorts and Max then throw
            // ArgumentException, and Filters does not.
            this.NativeObject = nativeObject;
            this.NativeQueryObject = nativeQueryObject;
            this.NativeType = nativeType;
            this.Proxy = proxy;
        }
        #endregion

        #region Properties

        /// <summary>
        /// Gets collection of entity objects.
        /// </summary>
        public IEnumerable NativeObject { get; protected set; }

        /// <summary>
        /// Gets the proxy instance
        /// </summary>
        public ITypeProxy TypeProxy
        {
            get
            {
                return this.Proxy;
            }
        }

        /// <summary>
        /// Gets the proxy instance
        /// </summary>
        internal BaseTypeProxy Proxy { get; private set; }

        /// <summary>
        /// Gets sage query used to populate list.
        /// </summary>
        private object NativeQueryObject { get; set; }

        /// <summary>
        ///   Gets or sets the parent item.
        /// </summary>
        internal EntityObject Parent { get; set; }

        /// <summary>
        /// Built on first access and then cached. When the query object is null, null is passed on,
        /// and the Filters constructor then creates a new native list that no query uses.
        /// </summary>
        protected virtual Filters FiltersProtected
        {
            get
            {
                if (this._BaseFilters == null)
                {
                    object nativeObjects = null;
                    if (this.NativeQueryObject != null)
                    {
                        nativeObjects = _QueryFiltersProperty.GetValue(this.NativeQueryObject, null);
                    }

                    this._BaseFilters = new Filters(nativeObjects);
                }

                return this._BaseFilters;
            }
        }

        /// <summary>
        ///   Gets conditional statements.
        /// </summary>
        /// <returns>Return a list of filters.</returns>        
        public Filters Filters
        {
            get
            {
                return this.FiltersProtected;
            }
        }

        /// <summary>
        ///   Gets sage sorting statements.
        /// </summary>
        /// <returns>Returns sorting statements.</returns>
        public Sorts Sorts
        {
            get
            {
                // Throws for a transient collection. Each call wraps the query's current Sorts
                // value in a new Sorts object.
                this.ValidatePersistentCollectionQueryProperty("Sorts");
                object sorts = _QuerySortsProperty.GetValue(this.NativeQueryObject, null);
                return new Sorts(sorts);
            }
        }

        /// <summary>
        ///   Gets or sets sage Max property.
        /// </summary>
        /// <returns>Returns max number of rows to return.</returns>
        public int Max
        {
            get
            {
                this.ValidatePersistentCollectionQueryProperty("Max");
                // The unboxing cast needs the native Max value to be a boxed int.
                return (int)_QueryMaxProperty.GetValue(this.NativeQueryObject, null);
            }

            set
            {
                this.ValidatePersistentCollectionQueryProperty("Max");
                // Before Max is stored, AllowPaging is set to the native enum member whose
                // underlying value is 1. Any assignment to Max, including 0, changes paging as
                // well.
                object allowPaging = Enum.ToObject(NativeTypes.AllowPagingType, 1);
                _QueryAllowPagingProperty.SetValue(this.NativeQueryObject, allowPaging, null);
                _QueryMaxProperty.SetValue(this.NativeQueryObject, value, null);
            }
        }
        #endregion

        #region Public Methods
        /// <summary>
        /// Execute query and populate list of entity items.
        /// </summary>
        public void Find()
        {
            // The find MethodInfo comes from the proxy. It is invoked with no arguments on the
            // native list, which it fills in place.
            MethodInfo method = this.Proxy._CollectionFindMethod;
            this.ValidatePersistentCollectionMethod("Find", method);
            method.Invoke(this.NativeObject, new object[] { });
        }

        protected virtual void OnAttach(EntityObject newItem)
        {
        }
        #endregion

        #region Protected methods

        /// <summary>
        /// Each native element surfaces through Proxy.CreateItem rather than as the raw native
        /// object.
        /// </summary>
        protected IEnumerator BaseGetEnumerator()
        {
            return new EntityCollectionEnumerator(this.NativeObject.GetEnumerator(), this.Proxy);
        }

        /// <summary>
        /// Virtual so a subclass can replace enumeration; GetEnumerator always goes through this
        /// hook.
        /// </summary>
        protected virtual IEnumerator GetEnumeratorProtected()
        {
            return this.BaseGetEnumerator();
        }

        #endregion
        
        #region IEnumerable
        public IEnumerator GetEnumerator()
        {
            try
            {
                // Only failures while creating the enumerator are logged here. Exceptions raised
                // later in MoveNext or Current reach the caller unlogged.
                return this.GetEnumeratorProtected();
            }
            catch (Exception ex)
            {
                _logger.Error("GetEnumerator, error: " + ex.Message);

                // A bare throw keeps the original stack trace after logging.
                throw;
            }
        }
        #endregion

        #region Classes
        /// <summary>
        /// Starts a fresh enumeration on every access and stops after one item. It returns null for
        /// an empty collection, and also when the first native item is null.
        /// </summary>
        public EntityObject First
        {
            get
            {
                EntityObject entity = null;

                foreach (EntityObject item in this)
                {
                    entity = item;
                    break;
                }

                return entity;
            }
        }
        #endregion

        protected void ValidatePersistentCollectionQueryProperty(string name)
        {
            // Transient means either the native list or the query object is missing. The message
            // falls back to an empty type name when NativeType is null.
            if (this.NativeObject == null || this.NativeQueryObject == null)
            {
                string typeName = this.NativeType != null ? this.NativeType.Name : string.Empty;
                string message = string.Format("Property '{0}' is not supported on '{1}' transient collection", name, typeName);
                throw new ArgumentException(message);
            }
        }

        protected void ValidatePersistentCollectionMethod(string name, MethodInfo method)
        {
        }

    }
}
