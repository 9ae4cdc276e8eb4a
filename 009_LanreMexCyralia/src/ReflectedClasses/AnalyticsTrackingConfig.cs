/*
 * Wraps a native tracking-configuration object and reads its public InstallationType field by
 * reflection. It works even when the client assembly lacks the type or the field.
 */
using System;
using System.Reflection;

namespace LanreMex.Cyralia.ReflectedClasses
{
    public class AnalyticsTrackingConfig
    {
        #region Reflected Info
        #region Fields
        protected static FieldInfo _InstallationTypeField;
        #endregion
        #endregion

        static AnalyticsTrackingConfig()
        {
            Type type = NativeTypes.AnalyticsTrackingConfigType;
            // NativeTypes leaves the type null when the client assembly does not define it, so the
            // field lookup is skipped and the field stays null.
            if (type != null)
            {
                _InstallationTypeField = type.GetField("InstallationType");
            }
        }

        public AnalyticsTrackingConfig(object nativeObject)
        {
            NativeObject = nativeObject;
        }

        public Object NativeObject { get; private set; }

        public String InstallationType
        {
            get
            {
                String result = String.Empty;
                // Falls back to an empty string when the field was not found at startup.
                if (_InstallationTypeField != null)
                {
                    result = (String)_InstallationTypeField.GetValue(NativeObject);
                }
                return result;
            }
        }
    }
}
