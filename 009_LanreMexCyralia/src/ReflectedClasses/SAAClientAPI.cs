/*
 * Invokes the native client API's static GetTrackingConfiguration by reflection and wraps its
 * result in an AnalyticsTrackingConfig.
 */
using System.Reflection;

namespace LanreMex.Cyralia.ReflectedClasses
{
	public class SAAClientAPI
	{
        #region Reflected Info
        #region Methods
        protected static MethodInfo _GetTrackingConfigurationMethod;
        #endregion
        #endregion

        #region Methods

        static SAAClientAPI()
        {
            // Matched by name only, among static members of any visibility. If more than one
            // overload had this name, GetMethod would throw AmbiguousMatchException.
            _GetTrackingConfigurationMethod = NativeTypes.SAAClientAPIType.GetMethod("GetTrackingConfiguration", BindingFlags.Static | BindingFlags.Public | BindingFlags.NonPublic);
        }

        public static AnalyticsTrackingConfig GetTrackingConfiguration()
        {
            AnalyticsTrackingConfig result = null;
            // Returns null when the method was not found. Otherwise a wrapper is returned, even
            // when the native call itself returns null.
            if(_GetTrackingConfigurationMethod != null)
            {
                object nativeObject = _GetTrackingConfigurationMethod.Invoke(null, new object[]{ });
                result = new AnalyticsTrackingConfig(nativeObject);
            }
            return result;
        }

        #endregion
    }
}
