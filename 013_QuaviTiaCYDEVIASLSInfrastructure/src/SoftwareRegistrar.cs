using log4net;
using QuaviTia.CYDEVIA.SLS.Core;
using QuaviTia.CYDEVIA.SLS.Wrapper;
using QuaviTia.CYDEVIA.SLS.Wrapper.QuaviTia.SubscriptionLicenceService;
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Net;

namespace QuaviTia.CYDEVIA.SLS.Infrastructure
{
    /// <summary>
    /// This class represents a connection to the Sage CYDEVIA SLS
    /// </summary>
    internal class SoftwareRegistrar : ISoftwareRegistrar
    {
        private static readonly ILog _log = LogManager.GetLogger(typeof(SoftwareRegistrar));

        private const string PROPERTY_SDK_VERSION = "sage.sdk.versionID";
        private const string PROPERTY_FRIENDLY_NAME = "sage.installation.alias";

        private readonly ISubscriptionLicenceServiceWrapper _subscriptionLicenceServiceWrapper;
        private readonly DeviceDescriptor _deviceDescriptor;

        // This retrieved in the config file. It can be overriden by App and Customer settings
        // It is passed to the GetSessionID web call.
        private readonly string _locale;
        private readonly string _sourceId;
        private readonly string _sourceVersion;
 
        private SessionData _currentSession;
        private bool _internetConnection;

        #region Public Functions

        /// <summary>
        /// Constructor - this is normally called by the Factory Class
        /// </summary>
        /// <param name="deviceDescriptor"></param>
        /// <param name="subscriptionLicenceServiceWrapper"></param>
        /// <param name="config"></param>
        public SoftwareRegistrar(DeviceDescriptor deviceDescriptor, ISubscriptionLicenceServiceWrapper subscriptionLicenceServiceWrapper, ISLSConfig config)
        {
            // Starts with an empty session and assumes the connection is up, so the first public
            // call tries the service and gets a session ID on demand.
            const string method = "Constructor";
            _log.Debug(string.Format("Entering {0}", method));
            
            _deviceDescriptor = deviceDescriptor;
            _subscriptionLicenceServiceWrapper = subscriptionLicenceServiceWrapper;

            // Get these values from config so they can be overriden by Customer and App Settings
            _locale = config.Locale;
            _sourceId = config.SourceID;
            _sourceVersion = config.SourceVersion;

            _currentSession = new SessionData();

            _internetConnection = true;

            _log.Debug(string.Format("Leaving  {0}", method));
        }

        /// <summary>
        /// Test whether internet connection is available
        /// </summary>
        /// <returns></returns>
        public bool IsInternetConnectionAvailable()
        {
            // Only reports the last known state. It turns false after a WebException when the
            // connectivity check fails, and only the constructor or InitialiseSession set it back
            // to true.
            return _internetConnection;
        }

        /// <summary>
        /// InitialiseSession will normally be called once when a customer is selected for
        /// the top of a session.
        /// </summary>
        /// <param name="customerDescriptor"></param>
        /// <param name="softwareDescriptor"></param>
        public void InitialiseSession(CustomerDescriptor customerDescriptor, SoftwareDescriptor softwareDescriptor)
        {
            const string method = "InitialiseSession";
            _log.Debug(string.Format("Entering {0}", method));

            // Close the previous session (if any)
            CloseSession();

            // Load the application and customer settings into the current session
            _currentSession.LoadAppData(customerDescriptor, softwareDescriptor);

            // Reset flag for presence of internet connection
            _internetConnection = true;

            _log.Debug(string.Format("Leaving  {0}", method));
        }

        /// <summary>
        /// Terminate an existing session
        /// Ignores all errors, including thrown exceptions.
        /// </summary>
        public void CloseSession()
        {
            const string method = "CloseSession";
            _log.Debug(string.Format("Entering {0}", method));

            try
            {
                // With no session available, nothing is sent to the service.
                if (_currentSession.IsSessionAvailable())
                {
                    // The ID is copied first because Clear() below discards it and the web call
                    // still needs it.
                    string currentSessionID = _currentSession.SessionID;

                    // Clear the session regardless of the success of the CloseSession call.
                    _currentSession.Clear();

                    if (_internetConnection)
                    {
                        // Only try calling the CloseSession webservice if there is an internet connection
                        Error error;
                        // The returned error is never read, and exceptions go to the catch below.
                        // A failed close never reaches the caller.
                        _subscriptionLicenceServiceWrapper.CloseSession(currentSessionID, out error);
                    }
                }
                else
                {
                    _log.Debug(string.Format("{0} - No existing session", method));
                }
            }
            catch (Exception ex)
            {
                // Any exception is swallowed, so InitialiseSession can always go on to load the
                // new session.
                _log.Error(string.Format("{0} - Ignoring exception:", method), ex);
            }

            _log.Debug(string.Format("Leaving  {0}", method));
            return;
        }

        /// <summary>
        /// GetEntitlement will request entitlement content for the current customer.
        /// </summary>
        /// <param name="entitlementContent"></param>
        /// <param name="error"></param>
        /// <returns></returns>
        public bool GetEntitlement(out string entitlementContent, out Error error)
        {
            const string method = "GetEntitlement";
            _log.Debug(string.Format("Entering {0}", method));

            bool retVal = false;
            entitlementContent = string.Empty;
            error = null;

            // When the connection is flagged as lost, this returns false with error still null and
            // empty content, and the service is not called.
            if (_internetConnection)
            {
                try
                {
                    // Check validity of existing session, if one exists
                    bool sessionIdSuccess = true;
                    if (!_currentSession.IsSessionAvailable())
                    {
                        // On failure, error holds the GetSessionID error and nothing else is
                        // attempted.
                        sessionIdSuccess = GetSessionID(out error);
                    }

                    if (sessionIdSuccess)
                    {
                        string fingerprint = _deviceDescriptor.HardwareSignature;

                        // Build the list of properties.
                        // This is a combination of properties returned by the SDK, and properties stored as part of the app or customer settings
                        List<Property> properties = BuildPropertyList();

                        retVal = _subscriptionLicenceServiceWrapper.GetCustomerEntitlement(_currentSession.SessionID, fingerprint, properties.ToArray(), out entitlementContent, out error);

                        if (!retVal)
                        {
                            // Only code 3 gets a retry. Any other failure is returned as is, after
                            // the warning below.
                            if (error.Code == 3)
                            {
                                // The error from the call was InvalidSessionID. Try calling GetSessionID again, and then GetCustomerEntitlement again
                                _log.Warn(string.Format("{0} - Invalid sessionID. Getting new sessionID...", method));

                                Error errorGetSessionID = null;
                                // At most one retry: a new session ID, then a second attempt.
                                // There is no loop.
                                if (GetSessionID(out errorGetSessionID))
                                {
                                    retVal = _subscriptionLicenceServiceWrapper.GetCustomerEntitlement(_currentSession.SessionID, fingerprint, properties.ToArray(), out entitlementContent, out errorGetSessionID);

                                }
                                // The first call's error is replaced by the error from
                                // GetSessionID or from the second attempt. If the retry succeeds,
                                // this error is whatever the wrapper returned on success.
                                error = errorGetSessionID;
                            }
                            if (!retVal)
                            {
                                // Log a message
                                _log.Warn(string.Format("{0} - Web service call failed for a second time so giving up", method));

                                // Any partial content from a failed call is cleared, so callers
                                // only see content when the return value is true.
                                entitlementContent = string.Empty;
                            }
                        }
                    }
                }
                catch (WebException ex)
                {
                    // A web failure may also flip the connection flag to false, which blocks later
                    // calls until InitialiseSession runs again.
                    error = HandleWebException(ex, method);
                }
                catch (Exception ex)
                {
                    error = HandleException(ex, method);
                }
            }

            _log.Debug(string.Format("Leaving  {0}. Return value = {1}", method, retVal));
            return retVal;
        }

        /// <summary>
        /// GetInstallations will request all possible installable and or unregisterable software installations
        /// </summary>
        /// <param name="installationsContent"></param>
        /// <param name="error"></param>
        /// <returns></returns>
        public bool GetInstallations(out string installationsContent, out Error error)
        {
            const string method = "GetInstallations";
            _log.Debug(string.Format("Entering {0}", method));

            bool retVal = false;
            installationsContent = string.Empty;
            error = null;

            if (_internetConnection)
            {
                try
                {
                    // Check validity of existing session, if one exists
                    bool sessionIdSuccess = true;
                    if (!_currentSession.IsSessionAvailable())
                    {
                        // Same pattern as GetEntitlement: get a session on demand, retry once on
                        // code 3, and map exceptions to errors 101 or 999.
                        sessionIdSuccess = GetSessionID(out error);
                    }

                    if (sessionIdSuccess)
                    {
                        // call the GetSoftwareInstallations web service method
                        // passing null for the application id, software id and software version. This data will then not be taken into account in the
                        // filtering of the results
                        retVal = _subscriptionLicenceServiceWrapper.GetSoftwareInstallations(_currentSession.SessionID, null, null, null, out installationsContent, out error);

                        if (!retVal)
                        {
                            if (error.Code == 3)
                            {
                                // The error from the call was InvalidSessionID. Try calling GetSessionID and then GetSoftwareInstallations again
                                _log.Warn(string.Format("{0} - Invalid sessionID. Getting new sessionID...", method));

                                Error errorGetSessionID = null;
                                if (GetSessionID(out errorGetSessionID))
                                {
                                    retVal = _subscriptionLicenceServiceWrapper.GetSoftwareInstallations(_currentSession.SessionID, null, null, null, out installationsContent, out errorGetSessionID);
                                }
                                error = errorGetSessionID;
                            }
                            if (!retVal)
                            {
                                // Log a message
                                _log.Warn(string.Format("{0} - Web service call failed for a second time so giving up", method));

                                // Cleared so a failed call never returns partial installation
                                // data.
                                installationsContent = string.Empty;
                            }
                        }
                    }
                }
                catch (WebException ex)
                {
                    error = HandleWebException(ex, method);
                }
                catch (Exception ex)
                {
                    error = HandleException(ex, method);
                }
            }

            _log.Debug(string.Format("Leaving  {0}. Return value = {1}", method, retVal));
            return retVal;
        }

        /// <summary>
        /// RegisterInstallation will attempt to install a purchased software installation for the current customer.
        /// </summary>
        /// <param name="software"></param>
        /// <param name="error"></param>
        /// <returns></returns>
        public bool RegisterInstallation(ISLSSoftware software, out Error error)
        {
            const string method = "RegisterInstallation";
            _log.Debug(string.Format("Entering {0}", method));

            bool retVal = false;
            error = null;

            if (_internetConnection)
            {
                try
                {
                    // Check validity of existing session, if one exists
                    bool sessionIdSuccess = true;
                    if (!_currentSession.IsSessionAvailable())
                    {
                        // If this fails, nothing is registered, and error explains why the session
                        // could not be obtained.
                        sessionIdSuccess = GetSessionID(out error);
                    }

                    if (sessionIdSuccess)
                    {
                        string serialNumber = software.SoftwareSerialNumber;
                        string softwareId = software.SoftwareID;
                        string softwareVersion = software.SoftwareVersion;
                        string fingerprint = _deviceDescriptor.HardwareSignature;

                        // Build the list of properties.
                        // This is a combination of properties returned by the SDK, and properties stored as part of the app or customer settings
                        List<Property> properties = BuildPropertyList();
                        // The device name is sent as "sage.installation.alias". It is added only
                        // for register and unregister, not for entitlement or infringement calls.
                        properties.Add(GetFriendlyNameProperty());

                        // call the RegisterSoftwareInstallation web service method
                        retVal = _subscriptionLicenceServiceWrapper.RegisterSoftwareInstallation(_currentSession.SessionID, DateTime.Now, serialNumber, softwareId, softwareVersion, fingerprint, properties.ToArray(), out error);

                        if (!retVal)
                        {
                            if (error.Code == 3)
                            {
                                // The error from the call was InvalidSessionID. Try calling GetSessionID and then RegisterSoftwareInstallation again
                                _log.Warn(string.Format("{0} - Invalid sessionID. Getting new sessionID...", method));

                                Error errorGetSessionID = null;
                                if (GetSessionID(out errorGetSessionID))
                                {
                                    retVal = _subscriptionLicenceServiceWrapper.RegisterSoftwareInstallation(_currentSession.SessionID, DateTime.Now, serialNumber, softwareId, softwareVersion, fingerprint, properties.ToArray(), out errorGetSessionID);
                                }
                                error = errorGetSessionID;
                            }
                            if (!retVal)
                            {
                                // Log a message
                                _log.Warn(string.Format("{0} - Web service call failed for a second time so giving up", method));
                            }
                        }
                    }
                }
                catch (WebException ex)
                {
                    error = HandleWebException(ex, method);
                }
                catch (Exception ex)
                {
                    error = HandleException(ex, method);
                }
            }

            _log.Debug(string.Format("Leaving  {0}. Return value = {1}", method, retVal));
            return retVal;
        }

        /// <summary>
        /// UnregisterInstallation will unregister a software installation for the current customer
        /// </summary>
        /// <param name="softwareLicence"></param>
        /// <param name="error"></param>
        /// <returns></returns>
        public bool UnregisterInstallation(ISLSSoftware softwareLicence, out Error error)
        {
            const string method = "UnregisterInstallation";
            _log.Debug(string.Format("Entering {0}", method));

            bool retVal = false;
            error = null;

            if (_internetConnection)
            {
                try
                {
                    bool sessionIdSuccess = true;

                    // Check validity of existing session, if one exists
                    if (!_currentSession.IsSessionAvailable())
                    {
                        // If this fails, nothing is unregistered, and error explains why the
                        // session could not be obtained.
                        sessionIdSuccess = GetSessionID(out error);
                    }

                    if (sessionIdSuccess)
                    {
                        string serialNumber = softwareLicence.SoftwareSerialNumber;
                        string softwareId = softwareLicence.SoftwareID;
                        string softwareVersion = softwareLicence.SoftwareVersion;
                        string fingerprint = _deviceDescriptor.HardwareSignature;

                        // Build the list of properties.
                        // This is a combination of properties returned by the SDK, and properties stored as part of the app or customer settings
                        List<Property> properties = BuildPropertyList();
                        properties.Add(GetFriendlyNameProperty());

                        // call the UnregisterSoftwareInstallation web service method
                        retVal = _subscriptionLicenceServiceWrapper.UnregisterSoftwareInstallation(_currentSession.SessionID, serialNumber, softwareId, softwareVersion, fingerprint, properties.ToArray(), out error);

                        if (!retVal)
                        {
                            if (error.Code == 3)
                            {
                                // The error from the call was InvalidSessionID. Try calling GetSessionID and then UnregisterSoftwareInstallation again
                                _log.Warn(string.Format("{0} - Invalid sessionID. Getting new sessionID...", method));

                                Error errorGetSessionID = null;
                                if (GetSessionID(out errorGetSessionID))
                                {
                                    retVal = _subscriptionLicenceServiceWrapper.UnregisterSoftwareInstallation(_currentSession.SessionID, serialNumber, softwareId, softwareVersion, fingerprint, properties.ToArray(), out errorGetSessionID);
                                }
                                error = errorGetSessionID;
                            }
                            if (!retVal)
                            {
                                // Log a message
                                _log.Warn(string.Format("{0} - Web service call failed for a second time so giving up", method));
                            }
                        }
                    }
                }
                catch (WebException ex)
                {
                    error = HandleWebException(ex, method);
                }
                catch (Exception ex)
                {
                    error = HandleException(ex, method);
                }
            }

            _log.Debug(string.Format("Leaving  {0}. Return value = {1}", method, retVal));
            return retVal;
        }

        /// <summary>
        /// NotifyLicenceInfringement will attempt to notify Sage of an SDK usage infringement
        /// </summary>
        /// <param name="softwareLicence"></param>
        /// <param name="infringementDescriptor"></param>
        /// <param name="error"></param>
        /// <returns></returns>
        public bool NotifyLicenceInfringement(ISLSSoftware softwareLicence, InfringementDescriptor infringementDescriptor, out Error error)
        {
            const string method = "NotifyLicenceInfringement";
            _log.Debug(string.Format("Entering {0}", method));

            bool retVal = false;
            error = null;

            if (_internetConnection)
            {
                try
                {
                    bool sessionIdSuccess = true;

                    // Check validity of existing session, if one exists
                    if (!_currentSession.IsSessionAvailable())
                    {
                        // If this fails, no infringement is reported, and error explains why the
                        // session could not be obtained.
                        sessionIdSuccess = GetSessionID(out error);
                    }

                    if (sessionIdSuccess)
                    {
                        // Build the list of properties.
                        // This is a combination of properties returned by the SDK, and properties stored as part of the app or customer settings
                        List<Property> properties = BuildPropertyList();

                        // call the NotifyLicenceInfringement web service method
                        retVal = _subscriptionLicenceServiceWrapper.NotifyLicenceInfringement(_currentSession.SessionID, 
                            softwareLicence.SoftwareSerialNumber,
                            softwareLicence.SoftwareID,
                            softwareLicence.SoftwareVersion,
                            _deviceDescriptor.HardwareSignature,
                            infringementDescriptor.Code,
                            infringementDescriptor.Description,
                            properties.ToArray(), 
                            out error);

                        if (!retVal)
                        {
                            if (error.Code == 3)
                            {
                                // The error from the call was InvalidSessionID. Try calling GetSessionID and then NotifyLicenceInfringement again
                                _log.Warn(string.Format("{0} - Invalid sessionID. Getting new sessionID...", method));

                                Error errorGetSessionID = null;
                                if (GetSessionID(out errorGetSessionID))
                                {
                                    retVal = _subscriptionLicenceServiceWrapper.NotifyLicenceInfringement(_currentSession.SessionID,
                                        softwareLicence.SoftwareSerialNumber,
                                        softwareLicence.SoftwareID,
                                        softwareLicence.SoftwareVersion,
                                        _deviceDescriptor.HardwareSignature,
                                        infringementDescriptor.Code,
                                        infringementDescriptor.Description,
                                        properties.ToArray(), 
                                        out errorGetSessionID);
                                }
                                error = errorGetSessionID;
                            }
                            if (!retVal)
                            {
                                // Log a message
                                _log.Warn(string.Format("{0} - Web service call failed for a second time so giving up", method));
                            }
                        }
                    }
                }
                catch (WebException ex)
                {
                    error = HandleWebException(ex, method);
                }
                catch (Exception ex)
                {
                    error = HandleException(ex, method);
                }
            }

            _log.Debug(string.Format("Leaving  {0}. Return value = {1}", method, retVal));
            return retVal;
        }

        #endregion

        #region Private functions

        /// <summary>
        /// Always overwrites the stored session ID: with the new ID on success, or with an empty
        /// string on any failure, including when offline. Callers check IsSessionAvailable, so the
        /// next public call tries again.
        /// </summary>
        private bool GetSessionID(out Error error)
        {
            const string method = "GetSessionID";
            _log.Debug(string.Format("Entering {0}", method));

            bool retVal = false;
            string sessionID = string.Empty;
            error = null;

            // Offline, this returns false with error null, and an empty ID is still stored below.
            if (_internetConnection)
            {
                try
                {
                    // Build the list of properties.
                    // This is a combination of properties returned by the SDK, and properties stored as part of the app or customer settings
                    List<Property> properties = BuildPropertyList();

                    // Add some required properties.
                    // "sage.sdk.versionID"
                    string location = typeof(SoftwareRegistrar).Assembly.Location;
                    // The value is the file version of this assembly on disk, read from its
                    // location on every session request, not the assembly version.
                    string sdkVersion = FileVersionInfo.GetVersionInfo(location).FileVersion;
                    Property propSdkVersion = new Property();
                    propSdkVersion.Name = PROPERTY_SDK_VERSION;
                    propSdkVersion.Value = sdkVersion;
                    properties.Add(propSdkVersion);

                    // Customer ID and serial number come from the data loaded by
                    // InitialiseSession. Before that call they hold whatever a new SessionData
                    // holds.
                    retVal = _subscriptionLicenceServiceWrapper.GetSessionID(_locale, _sourceId, _sourceVersion, _currentSession.CustomerID, _currentSession.SerialNumber, properties.ToArray(), out sessionID, out error);

                    if (!retVal)
                    {
                        _log.Error(string.Format("{0} - Error from web service: {1}", method, error.Description));
                        // The wrapper's out value is discarded on failure, so a partial ID is
                        // never stored.
                        sessionID = string.Empty;
                    }
                }
                catch (WebException ex)
                {
                    // No sessionID data
                    sessionID = string.Empty;
                    error = HandleWebException(ex, method);
                }
                catch (Exception ex)
                {
                    // No sessionID data
                    sessionID = string.Empty;
                    error = HandleException(ex, method);
                }
            }

            // The log line records only whether the ID is empty, never the ID itself.
            _log.Info(string.Format("{0} - Saving sessionID (empty = {1})", method, string.IsNullOrEmpty(sessionID)));
            _currentSession.SessionID = sessionID;

            _log.Debug(string.Format("Leaving  {0}. Return value = {1}", method, retVal));
            return retVal;
        }

        /// <summary>
        /// Build the list of properties, converting name/value dictionary entries into Property objects
        /// This is a combination of properties returned by the SDK, and properties stored as part of the app or customer settings
        /// </summary>
        /// <returns></returns>
        private List<Property> BuildPropertyList()
        {
            // One Property per app/customer setting, in dictionary enumeration order. A new list
            // is built on every call, so callers can add entries without changing the session
            // data.
            List<Property> lst = new List<Property>();

            foreach (KeyValuePair<string, string> kvp in _currentSession.AppProperties)
            {
                Property p = new Property();
                p.Name = kvp.Key;
                p.Value = kvp.Value;
                lst.Add(p);
            }
            return lst;
        }

        private Property GetFriendlyNameProperty()
        {
            Property p = new Property();
            p.Name = PROPERTY_FRIENDLY_NAME;
            // Sent as the installation alias. The value comes from the device descriptor as it is.
            p.Value = _deviceDescriptor.Name;
            return p;
        }

        private Error HandleWebException(WebException ex, string method)
        {
            _log.Error(string.Format("{0} - Caught exception:", method), ex);

            // Only web exceptions re-check connectivity. A false result here makes every public
            // method return false without calling the service until InitialiseSession.
            _internetConnection = NetworkDataInfo.CheckInternetConnection();
            _log.Info(string.Format("{0} - Internet connection available = {1}", method, _internetConnection));

            Error error = new Error();
            // Code 101 marks a transport-level failure, produced locally rather than by the
            // service. Callers can use it to tell network problems apart from service errors.
            error.Code = 101;
            error.Name = "Web Error";
            // The description is prefixed with the method name, for example "GetEntitlement:
            // <message>", so the failing operation is visible to the caller.
            error.Description = string.Format("{0}: {1}", method, ex.Message);

            return error;
        }

        private Error HandleException(Exception ex, string method)
        {
            _log.Error(string.Format("{0} - Caught exception:", method), ex);

            Error error = new Error();
            // Code 999 covers every non-web exception. The connection flag is left unchanged, so
            // later calls still reach the service.
            error.Code = 999;
            // The exception message is used as the error name here, unlike the fixed name used for
            // web errors.
            error.Name = ex.Message;
            error.Description = string.Format("{0}: {1}", method, ex.Message);

            return error;
        }


        #endregion
    }
}
