/*
 * Builds native sort objects by reflection, from a field name with a direction or from a field
 * name alone. It also lets callers clear or append to a native sorts collection they already hold.
 * Sorts never creates a collection; it wraps one passed in, and Add hands each Sort's NativeObject
 * to the native Add method.
 */
using System;
using System.Reflection;

namespace LanreMex.Cyralia
{
    public class Sort
    {
        public object NativeObject { get; private set; }

        protected static ConstructorInfo _Constructor1;
        protected static ConstructorInfo _Constructor2;

        static Sort()
        {
            _Constructor1 = NativeTypes.SortType.GetConstructor(new Type[] { typeof(String), typeof(Boolean) });
            // The one-argument form leaves the direction to whatever the native single-argument
            // constructor sets.
            _Constructor2 = NativeTypes.SortType.GetConstructor(new Type[] { typeof(String) });
        }

        public Sort(String field, Boolean isAsc)
        {
            NativeObject = _Constructor1.Invoke(new object[] { field, isAsc });
        }

        public Sort(String field)
        {
            NativeObject = _Constructor2.Invoke(new object[] { field});
        }
    }

    public class Sorts
    {
        public object NativeObject { get; private set; }

        protected static MethodInfo _AddMethod;
        protected static MethodInfo _ClearMethod;

        static Sorts()
        {
            // Bound to the overload that takes exactly the native sort type, so the argument must
            // be a Sort's NativeObject.
            _AddMethod = NativeTypes.SortsType.GetMethod("Add", new Type[] { NativeTypes.SortType } );
            _ClearMethod = NativeTypes.SortsType.GetMethod("Clear", new Type[] { });
        }

        public Sorts(Object nativeObject)
        {
            NativeObject = nativeObject;
        }

        public void Clear()
        {
            _ClearMethod.Invoke(NativeObject, new Object[] { } );
        }

        public void Add(Sort sort)
        {
            _AddMethod.Invoke(NativeObject, new Object[] { sort.NativeObject } );
        }

    }
}
