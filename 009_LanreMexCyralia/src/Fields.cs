/*
 * Wraps a native field collection and reaches its string indexer through reflection. The indexer's
 * PropertyInfo is resolved once per type load and shared by all instances.
 */
namespace LanreMex.Cyralia
{
    using System.Reflection;

    public class Fields
    {
        #region Fields

        protected static PropertyInfo _IndexProperty = null;

        #endregion

        #region Static Constructor
        static Fields()
        {
            // Indexers are exposed to reflection as a property named Item, so the string-parameter
            // overload is selected here.
            _IndexProperty = NativeTypes.FieldsType.GetProperty("Item", new[] { typeof(string) });
        }
        #endregion

        public object NativeObject { get; private set; }

        public Fields(object nativeObject)
        {
            this.NativeObject = nativeObject;
        }

        public Field this[string index]
        {
            get
            {
                Field field = null;

                // A null native field gives a null Field rather than a wrapper around null.
                object value = _IndexProperty.GetValue(this.NativeObject, new object[] { index });
                if (value != null)
                {
                    field = new Field(value);
                }

                return field;
            }
        }
    }
}
