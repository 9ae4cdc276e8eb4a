/*
 * Wraps a native company-detail object so callers can read its name and tax registration code
 * through reflection instead of compile-time references. The static constructor builds entity
 * settings, hands them to a CompanyDetailProxy, then looks up both properties on the proxy's item
 * type. Each instance reads those properties from its own NativeObject.
 */
using System;
using System.Linq.Expressions;
using System.Reflection;

namespace LanreMex.Cyralia
{
    public class CompanyDetail : EntityObject
    {
        #region Proxy
        /// <summary>
        /// Created and initialised once in the static constructor, which always runs before
        /// FetchProxy can be called.
        /// </summary>
        private static BaseTypeProxy _proxy;

        public static BaseTypeProxy FetchProxy()
        {
            return _proxy;
        }
        #endregion

        #region Ref Info
        protected static PropertyInfo _NameProperty;
        protected static PropertyInfo _TaxRegistrationProperty;
        #endregion

        static CompanyDetail()
        {
            EntitySettings settings = new EntitySettings(
                "CompanyDetail",
                "Sage.Accounting.Financials",
                "Sage.Accounting.SystemManager.CompanyDetail",
                "Sage.Accounting.SystemManager.CompanyDetails",
                "Sage.Accounting.SystemManager.CompanyDetailFactory",
                "Sage.Accounting.SystemManager.CompanyDetailsFactory",
                string.Empty,
                null,
                null);
            _proxy = new CompanyDetailProxy();
            _proxy.Initialise(settings);

            Type itemType = _proxy._ItemType;

            _NameProperty = itemType.GetProperty("Name");
            // TaxRegistrationNumber below reads this native property, which is named
            // TaxRegistrationCode rather than TaxRegistrationNumber.
            _TaxRegistrationProperty = itemType.GetProperty("TaxRegistrationCode");
        }

        public CompanyDetail(object nativeObject, Type nativeType, BaseTypeProxy proxy)
            : base(nativeObject, nativeType, proxy)
        {
        }
        #region Property Wrapping
        public String Name
        {
            get
            {
                return (String)_NameProperty.GetValue(NativeObject, new object[] { });
            }
        }

        public String TaxRegistrationNumber
        {
            get
            {
                return (String)_TaxRegistrationProperty.GetValue(NativeObject, new object[] { });
            }
        }
        #endregion
    }
}
