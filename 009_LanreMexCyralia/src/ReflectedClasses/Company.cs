/*
 * Wraps a native company object, keeping it in NativeObject and reading its Number and Name
 * properties by reflection. Instances come from Application.Companies and are passed back through
 * Application.ActiveCompany.
 */
using System;
using System.Reflection;

namespace LanreMex.Cyralia.ReflectedClasses
{
    public class Company
    {
        #region Ref Info
        protected static ConstructorInfo _Constructor;

        protected static MethodInfo _ConnectMethod1;
        protected static MethodInfo _DisconnectMethod;

        protected static PropertyInfo _NumberProperty;
        protected static PropertyInfo _NameProperty;

        #endregion

        static Company()
        {
            _Constructor = NativeTypes.ApplicationType.GetConstructor(new Type[] { });

            // Number and Name are read from the native company type. The getters unbox Number as
            // Int32 and cast Name to String, so those native types must match.
            _NumberProperty = NativeTypes.CompanyType.GetProperty("Number");
            _NameProperty = NativeTypes.CompanyType.GetProperty("Name");

            _ConnectMethod1 = NativeTypes.ApplicationType.GetMethod("Connect", new Type[] { });
            _DisconnectMethod = NativeTypes.ApplicationType.GetMethod("Disconnect", new Type[] { });

        }

        public Company(object nativeObject)
        {
            NativeObject = nativeObject;
        }

        public object NativeObject { get; private set; }

        public Int32 Number
        {
            get
            {
                return (Int32)_NumberProperty.GetValue(NativeObject, new object[] { });
            }
        }
        public String Name
        {
            get
            {
                return (String)_NameProperty.GetValue(NativeObject, new object[] { });
            }
        }
    }
}
