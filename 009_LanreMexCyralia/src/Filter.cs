namespace LanreMex.Cyralia
{
    using System;
    using System.Reflection;

    public class Filter
    {
        #region Fields

        protected static ConstructorInfo _Constructor1 = null;
        protected static ConstructorInfo _Constructor2 = null;

        protected static PropertyInfo _NameProperty = null;
        protected static PropertyInfo _ValueProperty = null;
        protected static PropertyInfo _FilterOperatorProperty = null;
        #endregion

        #region Static Constructor
        static Filter()
        {
            // Constructor1 takes an explicit operator and Constructor2 uses the native default.
            // Both must exist on the native filter type.
            _Constructor1 = NativeTypes.FilterType.GetConstructor(new Type[] { typeof(string), NativeTypes.FilterOperatorType, typeof(object) });
            _Constructor2 = NativeTypes.FilterType.GetConstructor(new Type[] { typeof(string), typeof(object) });

            _NameProperty = NativeTypes.FilterType.GetProperty("Name");
            _ValueProperty = NativeTypes.FilterType.GetProperty("Value");
            _FilterOperatorProperty = NativeTypes.FilterType.GetProperty("FilterOperator");
        }
        #endregion

        #region Properties
        /// <summary>
        /// Gets or sets filter field.
        /// </summary>
        public string Name
        {
            get
            {
                string name = string.Empty;

                if (this.NativeObject != null)
                {
                    name = _NameProperty.GetValue(this.NativeObject, null) as string;
                }

                return name;
            }

            set
            {
                if (this.NativeObject != null)
                {
                    _NameProperty.SetValue(this.NativeObject, value, null);
                }
            }
        }

        /// <summary>
        /// Gets or sets filtering data type must match input data type.
        /// </summary>
        public FilterOperator FilterOperator
        {
            get
            {
                FilterOperator kind = FilterOperator.Equal;

                if (this.NativeObject != null)
                {
                    // The native enum is read as an int and cast, which relies on both enums using
                    // the same numeric values.
                    int intOp = (int)_FilterOperatorProperty.GetValue(this.NativeObject, null);
                    kind = (FilterOperator)intOp;
                }

                return kind;
            }

            set
            {
                if (this.NativeObject != null)
                {
                    // Converted to the native enum type first, because SetValue needs the exact
                    // property type.
                    var kind = Enum.ToObject(_FilterOperatorProperty.PropertyType, (int)value);
                    _FilterOperatorProperty.SetValue(this.NativeObject, kind, null);
                }
            }
        }

        /// <summary>
        /// Gets input data type.
        /// </summary>
        public object Value
        {
            get
            {
                object ret = null;

                if (this.NativeObject != null)
                {
                    ret = _ValueProperty.GetValue(this.NativeObject, null);
                    if (ret != null)
                    {
                        // A nested native filter list is wrapped, so callers never receive the raw
                        // native Filters.
                        if (NativeTypes.FiltersType.IsAssignableFrom(ret.GetType()))
                        {
                            ret = new Filters(ret);
                        }
                    }
                }

                return ret;
            }
        }

        /// <summary>
        /// Gets sage Filter implementation.
        /// </summary>
        public object NativeObject { get; private set; }

        #endregion

        #region Constructors & Destructors
        /// <summary>
        /// Initializes a new instance of the Filter class.
        /// </summary>
        /// <param name="nativeObject">Sage Filter implementation </param>
        public Filter(object nativeObject)
        {
            this.NativeObject = nativeObject;
        }

        /// <summary>
        /// Initializes a new instance of the Filter class.
        /// </summary>
        /// <param name="field">Name of entity property used in filter.</param>
        /// <param name="value">Input data type.</param>
        public Filter(string field, object value)
        {
            // The value is converted before construction, so date strings go in as DateTime and
            // nested Filters go in as their native object.
            value = ConvertValue(field, value);

            this.NativeObject = _Constructor2.Invoke(new object[] { field, value });
        }

        /// <summary>
        /// Initializes a new instance of the Filter class.
        /// </summary>
        /// <param name="field">Name of entity property used in filter.</param>
        /// <param name="op">Filtering data type must match input data type.</param>
        /// <param name="value">Input data type.</param>
        public Filter(string field, FilterOperator op, object value)
        {
            this.Init(field, op, value);
        }

        /// <summary>
        /// Initializes a new instance of the Filter class.
        /// </summary>
        /// <param name="field">Name of entity property used in filter.</param>
        /// <param name="condition">String used to derive FilterOperator; &gt;=, &gt;, &lt;, &lt;=, !=, &lt;&gt;, =</param>
        /// <param name="value">Input data type.</param>
        public Filter(string field, string condition, object value)
        {
            FilterOperator kind = Convert(condition);
            this.Init(field, kind, value);
        }
        #endregion


        #region Init
        /// <summary>
        /// Shared constructor.
        /// </summary>
        /// <param name="field">Name of entity property used in filter.</param>
        /// <param name="op">Filter operator.</param>
        /// <param name="value">Input data type.</param>
        private void Init(string field, FilterOperator op, object value)
        {
            // Passed across as the numeric value, so the local and native FilterOperator members
            // must keep the same numbering.
            int intOp = (int)System.Convert.ChangeType(op, typeof(int));
            object kind = Enum.ToObject(NativeTypes.FilterOperatorType, intOp);

            value = ConvertValue(field, value);

            this.NativeObject = _Constructor1.Invoke(new object[] { field, kind, value });
        }
        #endregion

        #region Static methods
        /// <summary>
        /// Converts date and time strings into DateTime values and filter lists into their native objects.
        /// </summary>
        /// <param name="field">Name of entity property used in filter.</param>
        /// <param name="value">Input data type.</param>
        /// <returns>Returns potentially converted value.</returns>
        private static object ConvertValue(string field, object value)
        {
            if (value is Filters)
            {
                value = ((Filters)value).NativeObject; // Use underlying native object
            }
            else if (value is string)
            {
                string field_lower = field.ToLower();

                // Conversion is decided by the field name alone. "EndDate" qualifies; "DateFrom"
                // does not. A string that fails to parse is passed through unchanged, and parsing
                // uses the current culture.
                if (field_lower.EndsWith("date") || field_lower.EndsWith("time"))
                {
                    DateTime temp = DateTime.MinValue;

                    if (DateTime.TryParse((string)value, out temp))
                    {
                        value = temp;
                    }
                }
            }

            return value;
        }

        /// <summary>
        /// Converts a string to FilterOperator; &lt;, &gt;, =, &gt;=, &lt;=
        /// </summary>
        /// <param name="condition">String to convert into a FilterOperator</param>
        /// <returns>The equivelent filter operator.</returns>
        public static FilterOperator Convert(string condition)
        {
            // Anything unrecognised, including "=", null and mixed-case forms like "lIKE", falls
            // back to Equal.
            FilterOperator op = FilterOperator.Equal;

            switch (condition)
            {
                case "!=":
                case "<>":
                    op = FilterOperator.NotEqual; break;
                case ">":
                    op = FilterOperator.GreaterThan; break;
                case ">=":
                    op = FilterOperator.GreaterThanOrEqual; break;
                case "<":
                    op = FilterOperator.LessThan; break;
                case "<=":
                    op = FilterOperator.LessThanOrEqual; break;
                case "like":
                case "Like":
                case "LIKE":
                    op = FilterOperator.Like; break;
                case "not like":
                case "Not Like":
                case "NOT LIKE":
                    op = FilterOperator.NotLike; break;
            }

            return op;
        }

        /// <summary>
        /// Converts a FilterOperator into a string.
        /// </summary>
        /// <param name="condition">Condition to convert.</param>
        /// <returns>Returns string representation.</returns>
        public static string Convert(FilterOperator condition)
        {
            // Equal, and any value not listed, maps to "=". "<>" is chosen for NotEqual, so the
            // "!=" form does not round-trip.
            string op = "=";

            switch (condition)
            {
                case FilterOperator.NotEqual:
                    op = "<>"; break;
                case FilterOperator.GreaterThan:
                    op = ">"; break;
                case FilterOperator.GreaterThanOrEqual:
                    op = ">="; break;
                case FilterOperator.LessThan:
                    op = "<"; break;
                case FilterOperator.LessThanOrEqual:
                    op = "<="; break;
                case FilterOperator.Like:
                    op = "like"; break;
                case FilterOperator.NotLike:
                    op = "not like"; break;
            }

            return op;
        }
        #endregion

        #region Methods
        public string ToLinqString()
        {
            return this.ToLinqString(0);
        }

        public string ToLinqString(int id)
        {
            // For example, with id 2 this gives "EndDate >= @2"; id is the position of the
            // parameter.
            string ret = this.Name + " " + Convert(this.FilterOperator) + " @" + id;
            return ret;
        }

        public object ToLinqValue(Type type)
        {
            // Nested Filters values cannot be converted and throw InvalidCastException, as does
            // any other value that is not IConvertible.
            object value = System.Convert.ChangeType(this.Value, type);
            return value;
        }
        #endregion
    }
}
