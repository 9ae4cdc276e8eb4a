namespace LanreMex.Cyralia
{
    using System.Reflection;

    public class Field
    {
        #region Fields

        protected static PropertyInfo _NameProperty = null;
        protected static PropertyInfo _PrecisionProperty = null;
        protected static PropertyInfo _ScaleProperty = null;
        protected static PropertyInfo _IsNullableProperty = null;

        protected static MethodInfo _GetInt64Method = null;

        #endregion

        #region Static Constructor

        /// <summary>
        /// These are resolved once against the native field type. A member the native type lacks
        /// stays null, and its accessor then throws NullReferenceException.
        /// </summary>
        static Field()
        {
            _NameProperty = NativeTypes.FieldType.GetProperty("Name");
            _PrecisionProperty = NativeTypes.FieldType.GetProperty("Precision");
            _ScaleProperty = NativeTypes.FieldType.GetProperty("Scale");
            _IsNullableProperty = NativeTypes.FieldType.GetProperty("IsNullable");

            _GetInt64Method = NativeTypes.FieldType.GetMethod("GetInt64");
        }
        #endregion

        #region Constructors & Destructors

        /// <summary>
        /// Initializes a new instance of the Field class.
        /// </summary>
        /// <param name="nativeObject">Sage entity field.</param>
        public Field(object nativeObject)
        {
            this.NativeObject = nativeObject;
        }
        #endregion

        #region Properties
        /// <summary>
        /// Gets sage entity field.
        /// </summary>
        public object NativeObject { get; private set; }

        /// <summary>
        /// Gets field name.
        /// </summary>        
        public string Name
        {
            get
            {
                return _NameProperty.GetValue(this.NativeObject, new object[] { }) as string;
            }
        }

        /// <summary>
        /// Gets field precision (size).
        /// </summary>
        public int Precision
        {
            get
            {
                // Unboxing casts require the native values to be exactly int and bool. Any other
                // type throws InvalidCastException.
                return (int)_PrecisionProperty.GetValue(this.NativeObject, new object[] { });
            }
        }

        /// <summary>
        /// Gets field scale (decimal places).
        /// </summary>
        public int Scale
        {
            get
            {
                return (int)_ScaleProperty.GetValue(this.NativeObject, new object[] { });
            }
        }

        /// <summary>
        /// Gets a value indicating whether field accepts null values.
        /// </summary>
        public bool IsNullable
        {
            get
            {
                return (bool)_IsNullableProperty.GetValue(this.NativeObject, new object[] { });
            }
        }
        #endregion

        #region Public Methods

        /// <summary>
        /// If the field is holding an Int64, returns the value.
        /// </summary>
        /// <returns>Returns the value.</returns>
        public long GetInt64()
        {
            // Throws if the native field does not hold a value that GetInt64 can return. The
            // caller sees a TargetInvocationException.
            return (long)_GetInt64Method.Invoke(this.NativeObject, null);
        }
        #endregion
    }
}
