namespace LanreMex.Cyralia
{
    using System.Collections;
    using System.Reflection;

    public class Filters : IEnumerable
    {
        #region Fields

        protected static MethodInfo _AddMethod = null;
        protected static MethodInfo _AddMethod2 = null;
        protected static MethodInfo _ClearMethod = null;
        protected static MethodInfo _RemoveMethod = null;
        protected static MethodInfo _RemoveMethod2 = null;

        protected static ConstructorInfo _Constructor = null;

        protected static PropertyInfo _LogicalOperatorProperty = null;
        protected static PropertyInfo _CountProperty = null;

        #endregion

        #region Static Constructor
        static Filters()
        {
            // Add and Remove each have two overloads, told apart by whether they take one native
            // filter or a nested native filter list.
            _AddMethod = NativeTypes.FiltersType.GetMethod("Add", new[] { NativeTypes.FilterType });
            _AddMethod2 = NativeTypes.FiltersType.GetMethod("Add", new[] { NativeTypes.FiltersType });
            _ClearMethod = NativeTypes.FiltersType.GetMethod("Clear", new System.Type[] { });
            _RemoveMethod = NativeTypes.FiltersType.GetMethod("Remove", new[] { NativeTypes.FilterType });
            _RemoveMethod2 = NativeTypes.FiltersType.GetMethod("Remove", new[] { NativeTypes.FiltersType });

            _Constructor = NativeTypes.FiltersType.GetConstructor(new System.Type[] { });

            _LogicalOperatorProperty = NativeTypes.FiltersType.GetProperty("LogicalOperator");
            _CountProperty = NativeTypes.FiltersType.GetProperty("Count");
        }
        #endregion

        #region Properties
        /// <summary>
        /// Gets sage Filter implementation.
        /// </summary>
        public object NativeObject { get; private set; }
        #endregion

        #region Constructors & Destructors

        /// <summary>
        /// Initializes a new instance of the Filters class.
        /// </summary>
        public Filters()
            : this(null)
        {
        }

        /// <summary>
        /// Initializes a new instance of the Filters class.
        /// </summary>
        /// <param name="nativeObject">Sage Filter implementation.</param>
        public Filters(object nativeObject)
        {
            this.NativeObject = nativeObject;

            if (this.NativeObject == null)
            {
                // With no native list given, a new empty one is created, so NativeObject is never
                // null after construction.
                this.NativeObject = _Constructor.Invoke(new object[] { });
            }
        }
        #endregion

        #region Public methods
        /// <summary>
        /// Remove all, a.k.a. reset, filters.
        /// </summary>
        public void Clear()
        {
            _ClearMethod.Invoke(this.NativeObject, new object[] { });
        }

        /// <summary>
        /// Append new filter with optional conditional operator defined by LogicalOperator.
        /// </summary>
        /// <param name="filter">Filter instance.</param>
        public void Add(Filter filter)
        {
            // Only the native object is stored. Later changes through the Filter wrapper still
            // reach the same native filter.
            _AddMethod.Invoke(this.NativeObject, new object[] { filter.NativeObject });
        }

        /// <summary>
        /// Appends a list of filters with optional conditional operator defined by LogicalOperator.
        /// </summary>
        /// <param name="filters">A set of filters.</param>
        public void Add(Filters filters)
        {
            _AddMethod2.Invoke(this.NativeObject, new object[] { filters.NativeObject });
        }

        /// <summary>
        /// Remove filter.
        /// </summary>
        /// <param name="filter">Filter instance.</param>
        public void Remove(Filter filter)
        {
            _RemoveMethod.Invoke(this.NativeObject, new object[] { filter.NativeObject });
        }

        /// <summary>
        /// Remove filters.
        /// </summary>
        /// <param name="filters">A set of filters.</param>
        public void Remove(Filters filters)
        {
            _RemoveMethod2.Invoke(this.NativeObject, new object[] { filters.NativeObject });
        }

        /// <summary>
        /// Gets or sets conditions joining each filter such as And and Or.  
        /// And &amp; Or filters function same if there is only 1 filter. Further filter 
        /// can not be set for Or.
        /// </summary>
        public LogicalOperator LogicalOperator
        {
            get
            {
                var op = _LogicalOperatorProperty.GetValue(this.NativeObject, new object[] { });
                var intOp = System.Convert.ToInt32(op);

                // Relies on LogicalOperator having the same numeric values locally and natively.
                return (LogicalOperator)System.Enum.ToObject(typeof(LogicalOperator), intOp);
            }

            set
            {
                int intOp = (int)System.Convert.ChangeType(value, typeof(int));
                object op = System.Enum.ToObject(NativeTypes.LogicalOperatorType, intOp);

                _LogicalOperatorProperty.SetValue(this.NativeObject, op, new object[] { });
            }
        }

        /// <summary>
        /// Gets the number of filters in list.
        /// </summary>
        public int Count
        {
            get
            {
                return (int)_CountProperty.GetValue(this.NativeObject, new object[] { });
            }
        }
        #endregion

        #region IEnumerable
        public IEnumerator GetEnumerator()
        {
            // Enumerates the native list live, so the usual rules about changing a collection
            // while enumerating it apply.
            IEnumerator enumerator = ((IEnumerable)this.NativeObject).GetEnumerator();

            return new FilterEnumerator(enumerator);
        }
        #endregion
    }
}
