/*
 * Wraps the native application object as one process-wide instance created in the static
 * constructor. It exposes connecting, listing and selecting companies, and version information,
 * all through reflection. Connect first copies client identity settings from a desktop
 * executable's configuration file in the install folder into ConfigurationHelper's specific app
 * settings. It then calls whichever native Connect overload exists. Companies wraps each native
 * company in a Company, and ActiveCompany passes one back.
 */
using System;
using System.Reflection;
using System.Windows.Forms;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.Configuration;
using System.IO;
using System.Collections;

using LanreMex.Interfaces;

namespace LanreMex.Cyralia.ReflectedClasses
{
    public class Application
    {
        #region Ref Info
        /// <summary>
        /// Created at the end of the static constructor, after every lookup it depends on, so
        /// Instance is ready once the type has initialised.
        /// </summary>
        protected static readonly Application _Instance;

        protected static ConstructorInfo _Constructor;
        /// <summary>
        /// Either Connect overload may be null, because GetMethod returns null when no public
        /// Connect has that exact parameter list. Connect chooses an overload by which one is
        /// non-null.
        /// </summary>
        protected static MethodInfo _ConnectMethod1;
        protected static MethodInfo _Connect2011Method;
        protected static MethodInfo _DisconnectMethod;

        protected static PropertyInfo _CompaniesProperty;
        protected static PropertyInfo _ActiveCompanyProperty;
        protected static PropertyInfo _AllowableWarningsProperty;

        protected static PropertyInfo _VersionStringProperty;
        protected static PropertyInfo _VersionProperty;
        #endregion

        private const string KeyClientId = "ClientId";
        private const string KeyScope = "Scope";
        private const string KeyTemplate = "Template";

        private static readonly Logger _logger;

        public object NativeObject { get; private set; }

        public static Application Instance
        {
            get
            {
                return _Instance;
            }
        }

        static Application()
        {
            _logger = Logger.CreateLogger(typeof(Application));

            _Constructor = NativeTypes.ApplicationType.GetConstructor(new Type[] { });
            _ConnectMethod1 = NativeTypes.ApplicationType.GetMethod("Connect", new Type[] { });
            _Connect2011Method = NativeTypes.ApplicationType.GetMethod("Connect", new Type[] { typeof(String), typeof(String) });
            _DisconnectMethod = NativeTypes.ApplicationType.GetMethod("Disconnect", new Type[] { });

            _CompaniesProperty = NativeTypes.ApplicationType.GetProperty("Companies", new Type[] { });
            _ActiveCompanyProperty = NativeTypes.ApplicationType.GetProperty("ActiveCompany", new Type[] { });
            _AllowableWarningsProperty = NativeTypes.ApplicationType.GetProperty("AllowableWarnings", new Type[] { });
            _VersionStringProperty = NativeTypes.ApplicationType.GetProperty("VersionString", new Type[] { });
            // Unlike the lookups above, Version is searched among static members only, public or
            // not.
            _VersionProperty = NativeTypes.ApplicationType.GetProperty("Version",
                BindingFlags.Public | BindingFlags.Static | BindingFlags.NonPublic);

            // Must come last, because the private constructor invokes _Constructor, which is
            // assigned above.
            _Instance = new Application();
        }

        private Application()
        {
            // If the native constructor throws, the static constructor fails and Instance can
            // never be read.
            NativeObject = _Constructor.Invoke(new object[] { });
        }

        public bool Connect()
        {
            bool result = false;
            // Runs before either overload so the identity settings are in place when the native
            // connection starts.
            ConfigureSageID();
            // Connect dynamically: the parameterless overload is used where available,
            // otherwise the 2011 overload that takes a user name and password.

            if (_ConnectMethod1 != null)
            {
                _ConnectMethod1.Invoke(NativeObject, new object[] { });
                // True only means the call returned. An exception from the native method
                // propagates, wrapped in a TargetInvocationException.
                result = true;
            }
            else if (_Connect2011Method != null)
            {
                using (LogonForm logonForm = new LogonForm())
                {
                    DialogResult dr = logonForm.ShowDialog();
                    // Cancelling the dialog skips the native call and leaves result false.
                    if (DialogResult.OK.Equals(dr))
                    {
                        _Connect2011Method.Invoke(NativeObject, new object[] { logonForm.UserName, logonForm.Password });
                        result = true;
                    }
                }
            }

            // False when neither overload exists or the user cancels the logon dialog.
            return result;
        }

        public void Disconnect()
        {
            _DisconnectMethod.Invoke(NativeObject, new object[] { });
        }

        public IEnumerable<Company> Companies
        {
            get
            {
                List<Company> retVal = new List<Company>();

                // Each native element is wrapped as it is enumerated, so the returned list is a
                // snapshot taken when the getter runs.
                System.Collections.IEnumerable coll = (System.Collections.IEnumerable)_CompaniesProperty.GetValue(NativeObject, new object[] { });
                foreach (object obj in coll)
                {
                    Company item = new Company(obj);
                    retVal.Add(item);
                }

                return retVal;
            }
        }

        public Company ActiveCompany
        {
            set
            {
                // Passes the wrapped native object, so the value must hold a native company, such
                // as a Company taken from Companies.
                object native = value.NativeObject;
                _ActiveCompanyProperty.SetValue(NativeObject, native, new object[] { });
            }
        }

        public String VersionString
        {
            get
            {
                var value = _VersionStringProperty.GetValue(NativeObject, null);
                return value.ToString();
            }
        }

        public Version Version
        {
            get
            {
                var value = _VersionProperty.GetValue(NativeObject, null);
                // The as cast yields null when the native value is not a System.Version.
                return value as Version;
            }
        }

        /// <summary>
        /// Returns an empty string when the key is absent, which is why ConfigureSageID tests
        /// results with IsNullOrEmpty rather than against null.
        /// </summary>
        private static string GetAppSetting(AppSettingsSection appSettings, string key)
        {
            string result = string.Empty;
            KeyValueConfigurationElement element = appSettings.Settings[key];
            if (element != null)
            {
                result = element.Value;
            }
            return result;
        }

        /// <summary>
        /// Sets the SageID clientId and scope as configured for the desktop application, so that login should work.
        /// </summary>
        private static void ConfigureSageID()
        {
            string clientId = string.Empty;
            string scope = string.Empty;
            string template = string.Empty;

            _logger.Info("{ConfigureSageID");

            // Get the install path of Sage 200.
            string installPath = Initiator.InstallPath;

            if (!string.IsNullOrEmpty(installPath))
            {
                _logger.Info("ConfigureSageID, path=" + installPath);
                // Find the desktop config file.
                foreach (string exeFilePath in Directory.GetFiles(installPath, "*desktop*.exe"))
                {
                    Configuration config = ConfigurationManager.OpenExeConfiguration(exeFilePath);
                    if (config != null)
                    {
                        AppSettingsSection appSettings = config.AppSettings;
                        if (appSettings != null)
                        {
                            // We've got what we need.
                            clientId = GetAppSetting(appSettings, KeyClientId);
                            scope = GetAppSetting(appSettings, KeyScope);
                            template = GetAppSetting(appSettings, KeyTemplate);
                            _logger.Info("ConfigureSageID, clientId=" + clientId + ", scope=" + scope + ", template=" + template);
                            break;
                        }
                    }
                }

                // By altering the custom settings of 'ConfigurationHelper' we can alter the 'SageID' appSettings.
                if (!string.IsNullOrEmpty(clientId) &&
                    !string.IsNullOrEmpty(scope))
                {
                    NameValueCollection specificAppSettings = ConfigurationHelper.SpecificAppSettings;
                    // Null when the native helper lacks the property, in which case the settings
                    // are left untouched.
                    if (specificAppSettings != null)
                    {
                        specificAppSettings[KeyClientId] = clientId;
                        specificAppSettings[KeyScope] = scope;
                        if(!string.IsNullOrEmpty(template))
                        {
                            specificAppSettings[KeyTemplate] = template;
                        }
                    }
                }
            }

            _logger.Info("ConfigureSageID}");
        }

    }
}
