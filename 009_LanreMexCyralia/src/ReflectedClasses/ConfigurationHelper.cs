/*
 * Reaches two static properties of the native configuration helper by reflection. One is an
 * executable path list, which callers can read or replace as a List. The other is a name-value
 * collection of specific app settings, which Application.ConfigureSageID edits in place to set
 * identity keys.
 */
using System;
using System.Reflection;
using System.Collections.Specialized;
using System.Collections.Generic;

namespace LanreMex.Cyralia.ReflectedClasses
{
    public class ConfigurationHelper
    {
        protected static PropertyInfo _ExecutablePathsProperty;
        protected static PropertyInfo _SpecificAppSettingsProperty;

        static ConfigurationHelper()
        {
            BindingFlags flags = BindingFlags.Static | BindingFlags.Public | BindingFlags.NonPublic;

            // Matches only a static property with exactly this name and return type and no index
            // parameters, public or not; any mismatch leaves the PropertyInfo null.
            _ExecutablePathsProperty = NativeTypes.ConfigurationHelperType.
                GetProperty("ExecutablePaths", flags, null, typeof(String[]), new Type[0], null);

            _SpecificAppSettingsProperty = NativeTypes.ConfigurationHelperType.
                GetProperty("SpecificAppSettings", flags, null, typeof(NameValueCollection), new Type[0], null);
        }

        public static List<string> ExecutablePaths
        {
            get
            {
                String[] array = (String[])_ExecutablePathsProperty.GetValue(null, new object[] { });
                // Copies the native array into a new list, so edits to the list reach the native
                // property only through the setter.
                return new List<string>(array);
            }
            set
            {
                String[] array = value.ToArray();
                _ExecutablePathsProperty.SetValue(null, array, new object[] { });
            }
        }

        public static NameValueCollection SpecificAppSettings
        {
            get
            {
                NameValueCollection result = null;
                // Returns null instead of throwing when the property was not found;
                // ConfigureSageID checks for that null.
                if(_SpecificAppSettingsProperty != null)
                {
                    result = (NameValueCollection)_SpecificAppSettingsProperty.GetValue(null, new object[] { });
                }
                return result;
            }
        }
    }
}
