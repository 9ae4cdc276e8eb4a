/*
 * Wraps the native DbKey type. An instance is built from an Int64 through the native Int64
 * constructor, or wraps an existing native instance, and the number is read back from the private
 * _iValue field.
 */
using System;
using System.Reflection;

namespace LanreMex.Cyralia
{
    public class DbKey
    {
        protected static ConstructorInfo _DbKeyConstructor;
        protected static FieldInfo _ValueField;

        static DbKey()
        {
            _DbKeyConstructor = NativeTypes.DbKeyType.GetConstructor(new Type[] { typeof(Int64) });

            _ValueField = NativeTypes.DbKeyType.GetField("_iValue", BindingFlags.Instance | BindingFlags.NonPublic);
        }

        public DbKey(Int64 value)
        {
            NativeObject = _DbKeyConstructor.Invoke(new object[] { value });
        }

        public DbKey(object nativeObject)
        {
            NativeObject = nativeObject;
        }

        public object NativeObject { get; private set; }

        public Int64 GetInt64()
        {
            // Reads the private field directly, so this depends on the native type keeping a field
            // with exactly that name.
            return (Int64)_ValueField.GetValue(NativeObject);
        }
    }
}
