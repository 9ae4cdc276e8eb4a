/*
 * Wraps one native entity together with its native type and the proxy that created it. The primary
 * key and the field collection are read by reflection on first use and cached. ID is derived from
 * the primary key. Update logs and delegates through a virtual hook to the proxy's update method.
 */
namespace LanreMex.Cyralia
{
    using System;
    using System.Reflection;

    using LanreMex.Interfaces;

    public class EntityObject
    {
        #region Fields

        private static readonly Logger _logger = Logger.CreateLogger(typeof(EntityObject));

        protected static PropertyInfo _IndexProperty = null;

        private Field _PrimaryKey = null;

        private Fields _Fields = null;

        #endregion

        #region Constructors & Destructors

        static EntityObject()
        {
        }

        /// <summary>
        /// Initializes a new instance of the EntityObject class based on Sage entity object.
        /// </summary>
        /// <param name="nativeObject">Sage entity.</param>
        public EntityObject(object nativeObject, Type nativeType, BaseTypeProxy proxy)
        {
            // A null nativeType leaves PrimaryKey null, so ID reads 0.
            this.NativeObject = nativeObject;
            this.NativeType = nativeType;
            this.Proxy = proxy;
        }
        #endregion

        #region Properties

        public ITypeProxy TypeProxy
        {
            get
            {
                return this.Proxy;
            }
        }

        protected BaseTypeProxy Proxy { get; set; }

        protected Type NativeType { get; set; }

        public object NativeObject { get; protected set; }

        /// <summary>
        /// Gets primary key field.
        /// </summary>
        internal Field PrimaryKey
        {
            get
            {
                // Only a found key is cached. When the property or its value is missing, the
                // reflection lookup runs again on every access.
                if (this._PrimaryKey == null && this.NativeType != null)
                {
                    PropertyInfo pk = this.NativeType.GetProperty("PrimaryKey", BindingFlags.Instance | BindingFlags.Public);
                    if (pk != null)
                    {
                        if (this.NativeObject != null)
                        {
                            object pkNative = pk.GetValue(this.NativeObject, null);
                            if (pkNative != null)
                            {
                                // The key is read as a public instance property named PrimaryKey
                                // on the native type.
                                this._PrimaryKey = new Field(pkNative);
                            }
                        }
                    }
                }

                return this._PrimaryKey;
            }
        }

        /// <summary>
        /// Gets collection of fields.
        /// </summary>
        public Fields Fields
        {
            get
            {
                if (this._Fields == null)
                {
                    // Delegates to BaseTypeProxy.GetFields. A null result is not cached, so it is
                    // fetched again on the next access.
                    this._Fields = BaseTypeProxy.GetFields(this.NativeType, this.NativeObject);
                }

                return this._Fields;
            }
        }
        #endregion

        #region Public methods
        /// <summary>
        /// Update entity item.
        /// </summary>
        public void Update()
        {
            // Built once so the start and error log lines share a prefix. Reading ID here runs the
            // primary-key lookup before the update and outside the try.
            string s = this.Proxy.Name + "Update, id=" + this.ID;

            try
            { 
                _logger.Debug("{" + s);

                this.UpdateProtected();
            }
            catch (Exception ex)
            {
                _logger.Error(s + ", Error: " + ex.Message);

                // Rethrows with the original stack after logging.
                throw;
            }
        }
        #endregion

        #region Virtual methods

        protected virtual void UpdateProtected()
        {
            // Invokes the proxy's update MethodInfo with no arguments on the native entity.
            // Subclasses override this to change how an update is carried out.
            this.Proxy._ItemUpdate.Invoke(this.NativeObject, new object[] { });
        }
        #endregion

        #region Helper Methods
        public long ID
        {
            get
            {
                long id = 0;

                // Without a primary key the ID is 0, for example when the native type has no
                // public PrimaryKey property.
                if (this.PrimaryKey != null)
                {
                    id = this.PrimaryKey.GetInt64();
                }

                return id;
            }
        }
        #endregion
    }
}
