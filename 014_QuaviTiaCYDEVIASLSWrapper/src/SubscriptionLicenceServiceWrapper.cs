/*
 * Adapts the licence web service proxy to methods that report success through a bool and hand back
 * data and errors through out parameters. Each operation builds a request from its arguments, logs
 * them and calls the proxy. On a SOAP fault it turns the fault detail into a numbered Error
 * through TransformSoapExceptionIntoError. Operations whose reply carries a Base64 payload pass it
 * to the injected decoder, and the decoder's result and error become the operation's own. Only
 * SoapException is caught, so other failures reach the caller as exceptions. Most operations take
 * the session ID that GetSessionID returns.
 */
using System;
using System.Text;
using System.Xml;
using System.Web.Services.Protocols;
using log4net;

namespace QuaviTia.CYDEVIA.SLS.Wrapper
{
    internal class SubscriptionLicenceServiceWrapper : ISubscriptionLicenceServiceWrapper
    {
        private static readonly ILog _log = LogManager.GetLogger(typeof(SubscriptionLicenceServiceWrapper));

        /// <summary>
        /// Prefix registered for the namespace below when the fault detail is queried. The queries
        /// spell the prefix as a literal "lic:", so this value and those strings must stay in step
        /// or the prefix cannot be resolved.
        /// </summary>
        internal static string LICENCE_NAMESPACE = "lic";
        /// <summary>
        /// Namespace URI that the fault elements in the SOAP detail must carry to be matched. A
        /// fault element in any other namespace matches no specific check and falls through to the
        /// general error.
        /// </summary>
        internal static string LICENCE_NAMESPACE_URL = "http://licence.lic.cydevia.vendor.example/types";

        /// <summary>
        /// Every operation sends its request through this injected proxy.
        /// </summary>
        private ISubscriptionLicenceServiceProxy _service;
        /// <summary>
        /// Decodes the Base64 payloads returned by GetCustomerEntitlement and
        /// GetSoftwareInstallations.
        /// </summary>
        private readonly IBase64EncodingHelper _base64EncodingHelper;

        /// <summary>
        /// Only stores the injected proxy and decoder. Neither is checked for null, so a null
        /// argument shows up only when an operation first uses it.
        /// </summary>
        internal SubscriptionLicenceServiceWrapper(ISubscriptionLicenceServiceProxy service, IBase64EncodingHelper base64EncodingHelper)
        {
            string funcName = "Constructor";
            _log.Debug(string.Format("Entering {0}", funcName));
            _service = service;
            _base64EncodingHelper = base64EncodingHelper;

            _log.Debug(string.Format("Leaving  {0}", funcName));
        }

        /// <summary>
        /// Maps the detail of a SOAP fault to an Error by probing for each known fault element in
        /// turn. The checks are independent ifs rather than else-ifs. If a detail held several
        /// known elements, the last matching check would win: UnknownSourceIDFault together with
        /// DataMismatchFault yields code 6. Codes 1 to 17 stand for specific faults and 18 for the
        /// general case.
        /// </summary>
        internal global::QuaviTia.CYDEVIA.SLS.Core.Error TransformSoapExceptionIntoError(SoapException soapException)
        {
            string funcName = "TransformSoapExceptionIntoError";
            _log.Error(string.Format("Entering {0}. Exception to be transformed: {1}", funcName, soapException.Detail.OuterXml));

            global::QuaviTia.CYDEVIA.SLS.Core.Error err = new global::QuaviTia.CYDEVIA.SLS.Core.Error();

            if (soapException == null)
                return err;

            // The namespace manager is built on the detail document's name table and has the
            // prefix registered. Without that, the prefixed XPath queries below cannot resolve
            // "lic".
            XmlNamespaceManager xmlNsm = new XmlNamespaceManager(soapException.Detail.OwnerDocument.NameTable);
            xmlNsm.AddNamespace(SubscriptionLicenceServiceWrapper.LICENCE_NAMESPACE, SubscriptionLicenceServiceWrapper.LICENCE_NAMESPACE_URL);

            // Each query is a bare prefixed name, so it tests only the direct children of the
            // detail element, not deeper descendants.
            if (soapException.Detail.SelectSingleNode("lic:UnknownSourceIDFault", xmlNsm) != null)
            {
                err.Code = 1;
                err.Name = "Unknown Source ID Error";
                err.Description = "The Source ID is not recognised";
            }
            if (soapException.Detail.SelectSingleNode("lic:UnknownSourceVersionFault", xmlNsm) != null)
            {
                err.Code = 2;
                err.Name = "Unknown Source Version Error";
                err.Description = "The Source Version is not recognised";
            }
            if (soapException.Detail.SelectSingleNode("lic:UnknownSessionIDFault", xmlNsm) != null)
            {
                err.Code = 3;
                err.Name = "Unknown Session ID Error";
                err.Description = "The Serial Number, Customer ID and or additional info (postcode) do not correctly identify a customer";
            }
            if (soapException.Detail.SelectSingleNode("lic:UnknownSoftwareIDFault", xmlNsm) != null)
            {
                err.Code = 4;
                err.Name = "Unknown Software ID Error";
                err.Description = "The Software ID is not recognised";
            }
            if (soapException.Detail.SelectSingleNode("lic:UnknownSoftwareInstallationFault", xmlNsm) != null)
            {
                err.Code = 5;
                err.Name = "Unknown Software Installation Error";
                err.Description = "The software installation identifed by the parameters was not found";
            }
            if (soapException.Detail.SelectSingleNode("lic:DataMismatchFault", xmlNsm) != null)
            {
                err.Code = 6;
                err.Name = "Data Mismatch Error";
                err.Description = "The serial number is invalid or has already been registered with another account number";
            }
            // Codes 3 and 7 carry almost the same description. Callers that must tell these faults
            // apart should compare Code, not Description.
            if (soapException.Detail.SelectSingleNode("lic:VerificationMismatchFault", xmlNsm) != null)
            {
                err.Code = 7;
                err.Name = "Verification Mismatch Error";
                err.Description = "The Serial Number, Customer ID and/or Additional Info (postcode) do not correctly identify a customer";
            }
            if (soapException.Detail.SelectSingleNode("lic:CustomerAlreadyExistsFault", xmlNsm) != null)
            {
                err.Code = 8;
                err.Name = "Customer Already Exists Error";
                err.Description = "A Passport ID with this email address already exists";
            }
            if (soapException.Detail.SelectSingleNode("lic:MissingCustomerFieldsFault", xmlNsm) != null)
            {
                err.Code = 9;
                err.Name = "Missing Customer Fields Error";
                err.Description = "Some of the fields required to create a new Passport ID are missing";
            }
            if (soapException.Detail.SelectSingleNode("lic:InvalidParametersFault", xmlNsm) != null)
            {
                err.Code = 10;
                err.Name = "Invalid Parameters Error";
                err.Description = "One or more of the parameters contain illegal characters";
            }
            if (soapException.Detail.SelectSingleNode("lic:SoftwareAlreadyRegisteredFault", xmlNsm) != null)
            {
                err.Code = 11;
                err.Name = "Software Already Registered Error";
                err.Description = "The software has already been registered with this account number";
            }
            if (soapException.Detail.SelectSingleNode("lic:MaintenanceFault", xmlNsm) != null)
            {
                err.Code = 12;
                err.Name = "Maintenance Error";
                err.Description = "The service is currently unavailable";
            }
            if (soapException.Detail.SelectSingleNode("lic:ClientCertificateFault", xmlNsm) != null)
            {
                err.Code = 13;
                err.Name = "Client Certificate Error";
                err.Description = "The client certificate is invalid for the given Source ID and Source Version";
            }
            if (soapException.Detail.SelectSingleNode("lic:CustomerAccountLockedFault", xmlNsm) != null)
            {
                err.Code = 14;
                err.Name = "Customer Account Locked Error";
                err.Description = "One or more of the Serial Number, Customer ID and/or additional info (postcode) have been locked out";
            }
            if (soapException.Detail.SelectSingleNode("lic:IndirectSerialNumberFault", xmlNsm) != null)
            {
                err.Code = 15;
                err.Name = "Indirect Serial Number Error";
                err.Description = "Serial number has not been assigned to another customer (indirect serial number but no customer ID supplied)";
            }
            if (soapException.Detail.SelectSingleNode("lic:ConstraintViolationFault", xmlNsm) != null)
            {
                err.Code = 16;
                err.Name = "Constraint Violation Error";
                err.Description = "Serial Locked exception (mapped from a backend system)";
            }
            if (soapException.Detail.SelectSingleNode("lic:CustomerNotVerifiedFault", xmlNsm) != null)
            {
                err.Code = 17;
                err.Name = "Customer Not Verified Error";
                err.Description = "The email address for the supplied Passport ID has not been verified by the customer";
            }
            // Fallback that runs last. An explicit GeneralFault overrides any specific fault found
            // with it. A detail with no recognised element leaves Code at its initial value, and
            // if that value is 0 it becomes 18 here.
            if (soapException.Detail.SelectSingleNode("lic:GeneralFault", xmlNsm) != null || err.Code == 0)
            {
                err.Code = 18;
                err.Name = "General Error";
                err.Description = "A problem has occurred";
            }

            _log.Error(String.Format("Leaving  {0}. Created SLS Error {1} ({2})", funcName, err.Code, err.Name));
            return err;
        }

        /// <summary>
        /// Opens a session for the customer identifier and serial number and returns the session ID
        /// the service assigns. On success the error is null. On a SOAP fault it returns false, an
        /// empty session ID and the mapped error.
        /// </summary>
        public bool GetSessionID(string locale, string sourceID, string sourceVersion, string customerIdentifier, string softwareSerialNumber, QuaviTia.SubscriptionLicenceService.Property[] additionalInfo, out string sessionID, out global::QuaviTia.CYDEVIA.SLS.Core.Error error)
        {
            string funcName = "GetSessionID";
            _log.Debug(string.Format("Entering {0}", funcName));

            bool funcRet = false;
            error = null;

            // The client time is the local clock cut to whole seconds, so 14:05:09.873 is sent as
            // 14:05:09. Rebuilding the DateTime from its parts also leaves its Kind unspecified.
            DateTime nowDateTime = DateTime.Now;
            DateTime now = new DateTime(nowDateTime.Year, nowDateTime.Month, nowDateTime.Day, nowDateTime.Hour, nowDateTime.Minute, nowDateTime.Second);
            try
            {
                QuaviTia.SubscriptionLicenceService.GetSessionID request = new QuaviTia.SubscriptionLicenceService.GetSessionID()
                {
                    Locale = locale,
                    SourceID = sourceID,
                    SourceVersion = sourceVersion,
                    CustomerID = customerIdentifier,
                    SerialNumber = softwareSerialNumber,
                    AdditionalInfo = additionalInfo,
                    ClientDateTime = now
                };

                // Each parameter name is right-aligned in a 30-character column. The dump goes out
                // at Info level, so these values, including the customer identifier and serial
                // number, reach the log whenever Info is enabled.
                StringBuilder debugString = new StringBuilder("Calling GetSessionID web service with the following parameters:");
                debugString.AppendFormat("\n {0,30} : {1}", "CustomerID", customerIdentifier);
                debugString.AppendFormat("\n {0,30} : {1}", "SerialNumber", softwareSerialNumber);
                debugString.AppendFormat("\n {0,30} : {1}", "SourceID", sourceID);
                debugString.AppendFormat("\n {0,30} : {1}", "SourceVersion", sourceVersion);
                debugString.AppendFormat("\n {0,30} : {1}", "Locale", locale);
                debugString.AppendFormat("\n {0,30} : {1}", "ClientDateTime", now.ToString("yyyy-MM-dd HH:mm:ss"));
                // Additional info is optional. A null array goes into the request as is and is
                // simply left out of the log.
                if (additionalInfo != null)
                {
                    debugString.AppendFormat("\n {0, 30} :", "Additional Info");
                    foreach (QuaviTia.SubscriptionLicenceService.Property addInfo in additionalInfo)
                    {
                        // Each property is indented to a 40-character column, with its value in
                        // brackets so that empty or space-padded values stay visible.
                        debugString.AppendFormat("\n {0, 40} [{1}]", addInfo.Name, addInfo.Value);
                    }
                }

                _log.Info(debugString.ToString());



                {
                    // A non-SOAP exception, such as a timeout or connection failure, escapes this
                    // method uncaught.
                    QuaviTia.SubscriptionLicenceService.GetSessionIDResponse response = _service.GetSessionID(request);

                    funcRet = true;
                    sessionID = response.SessionID;
                    _log.Info(string.Format("{0} - sessionID returned from web service: {1}", funcName, sessionID));
                }
            }
            catch (SoapException soapError)
            {
                // Only the fault message is logged here. TransformSoapExceptionIntoError logs the
                // full detail XML.
                _log.Error(string.Format("{0} - SOAP exception: {1}", funcName, soapError.Message));

                funcRet = false;
                sessionID = string.Empty;
                error = TransformSoapExceptionIntoError(soapError);
            }
            _log.Debug(string.Format("Leaving  {0}. Return value = {1}", funcName, funcRet));
            return funcRet;
        }

        /// <summary>
        /// Ends a session that GetSessionID opened. Success only means the call returned without a
        /// SOAP fault. On a fault the error is filled from the detail and false is returned.
        /// </summary>
        public bool CloseSession(string sessionID, out global::QuaviTia.CYDEVIA.SLS.Core.Error error)
        {
            string funcName = "CloseSession";
            _log.Debug(string.Format("Entering {0}", funcName));

            bool funcRet = false;
            error = null;

            try
            {
                QuaviTia.SubscriptionLicenceService.CloseSession request = new QuaviTia.SubscriptionLicenceService.CloseSession()
                {
                    SessionID = sessionID
                };

                // The session ID is logged before the call, so it is recorded even when the call
                // faults.
                _log.Info(string.Format("Calling CloseSession web service for sessionID {0}", sessionID));
                _service.CloseSession(request);
                funcRet = true;
            }
            catch (SoapException soapError)
            {
                _log.Error(string.Format("{0} - SOAP exception: {1}", funcName, soapError.Message));
                error = TransformSoapExceptionIntoError(soapError);
            }
            _log.Debug(string.Format("Leaving  {0}. Return value = {1}", funcName, funcRet));
            return funcRet;
        }

        /// <summary>
        /// Fetches the signed entitlements for a session and hardware signature and returns them
        /// decoded from Base64 as UTF-8 text. Once the call returns, the return value and error
        /// come from the decoder. A reply that is not valid Base64 therefore gives false with error
        /// code 100 rather than a SOAP error code.
        /// </summary>
        public bool GetCustomerEntitlement(string sessionID, string installationHardwareSignature, QuaviTia.SubscriptionLicenceService.Property[] properties, out string entitlement, out global::QuaviTia.CYDEVIA.SLS.Core.Error error)
        {
            string funcName = "GetCustomerEntitlement";
            _log.Debug(string.Format("Entering {0}", funcName));

            bool funcRet = false;
            try
            {
                QuaviTia.SubscriptionLicenceService.GetCustomerEntitlement request = new QuaviTia.SubscriptionLicenceService.GetCustomerEntitlement()
                {
                    SessionID = sessionID,
                    HardwareSignature = installationHardwareSignature,
                    Properties = properties
                };

                StringBuilder debugString = new StringBuilder("Calling GetCustomerEntitlement web service with the following parameters:");
                debugString.AppendFormat("\n {0,30} : {1}", "SessionID", sessionID);
                debugString.AppendFormat("\n {0,30} : {1}", "Hardware Signature", installationHardwareSignature);
                if (properties != null)
                {
                    debugString.AppendFormat("\n {0, 30} :", "Properties");
                    foreach (QuaviTia.SubscriptionLicenceService.Property addInfo in properties)
                    {
                        debugString.AppendFormat("\n {0, 40} [{1}]", addInfo.Name, addInfo.Value);
                    }
                }

                _log.Info(debugString.ToString());

                {
                    QuaviTia.SubscriptionLicenceService.GetCustomerEntitlementResponse response = _service.GetCustomerEntitlement(request);
                    // Decode must assign both outputs, and that is what sets entitlement and error
                    // on this path, since neither is set before the try. A null payload makes
                    // Decode fail with code 100.
                    funcRet = _base64EncodingHelper.Decode(response.SignedEntitlements, out entitlement, out error);

                    // The decoded document is logged at Debug level. When decoding failed it is
                    // the empty string.
                    _log.Debug(String.Format("{0} - Entitlement document returned from web service:\n{1}", funcName, entitlement));
                }
            }
            catch (SoapException soapError)
            {
                _log.Error(string.Format("{0} - SOAP exception: {1}", funcName, soapError.Message));

                funcRet = false;
                entitlement = String.Empty;
                error = TransformSoapExceptionIntoError(soapError);
            }

            _log.Debug(String.Format("Leaving  {0}. Return value = {1}", funcName, funcRet));
            return funcRet;
        }

        /// <summary>
        /// Registers an installation of a product version on a hardware signature within an open
        /// session. The error is null only when the call returns without a SOAP fault. Otherwise it
        /// holds the mapped fault and false is returned.
        /// </summary>
        public bool RegisterSoftwareInstallation(string sessionID, DateTime registrationDate, string softwareSerialNumber, string softwareProductIdentifier, string softwareVersionNumber, string installationHardwareSignature, QuaviTia.SubscriptionLicenceService.Property[] properties, out global::QuaviTia.CYDEVIA.SLS.Core.Error error)
        {
            string funcName = "RegisterSoftwareInstallation";
            _log.Debug(string.Format("Entering {0}", funcName));

            bool funcRet = false;
            // The registration date is cut to whole seconds, the same way GetSessionID treats the
            // client time. For example, 09:30:15.250 is sent as 09:30:15, with its Kind left
            // unspecified.
            DateTime reg = new DateTime(registrationDate.Year, registrationDate.Month, registrationDate.Day, registrationDate.Hour, registrationDate.Minute, registrationDate.Second);
            try
            {
                QuaviTia.SubscriptionLicenceService.RegisterSoftwareInstallation request = new QuaviTia.SubscriptionLicenceService.RegisterSoftwareInstallation()
                {
                    SessionID = sessionID,
                    RegistrationDate = reg,
                    SerialNumber = softwareSerialNumber,
                    SoftwareID = softwareProductIdentifier,
                    VersionID = softwareVersionNumber,
                    HardwareSignature = installationHardwareSignature,
                    Properties = properties
                };

                StringBuilder debugString = new StringBuilder("Calling RegisterSoftwareInstallation web service with the following parameters:");
                debugString.AppendFormat("\n {0,30} : {1}", "SessionID", sessionID);
                debugString.AppendFormat("\n {0,30} : {1}", "Serial Number", softwareSerialNumber);
                debugString.AppendFormat("\n {0,30} : {1}", "Software ID", softwareProductIdentifier);
                debugString.AppendFormat("\n {0,30} : {1}", "Version Number", softwareVersionNumber);
                debugString.AppendFormat("\n {0,30} : {1}", "Registration Date", reg.ToString("yyyy-MM-dd HH:mm:ss"));
                debugString.AppendFormat("\n {0,30} : {1}", "Hardware Signature", installationHardwareSignature);
                if (properties != null)
                {
                    debugString.AppendFormat("\n {0, 30} :", "Properties");
                    foreach (QuaviTia.SubscriptionLicenceService.Property addInfo in properties)
                    {
                        debugString.AppendFormat("\n {0, 40} [{1}]", addInfo.Name, addInfo.Value);
                    }
                }

                _log.Info(debugString.ToString());

                // Success is recorded only after the call returns. A SOAP fault jumps to the catch
                // with funcRet still false.
                _service.RegisterSoftwareInstallation(request);
                funcRet = true;
                error = null;
            }
            catch (SoapException soapError)
            {
                _log.Error(string.Format("{0} - SOAP exception: {1}", funcName, soapError.Message));

                funcRet = false;
                error = TransformSoapExceptionIntoError(soapError);
            }
            _log.Debug(String.Format("Leaving  {0}. Return value = {1}", funcName, funcRet));
            return funcRet;
        }

        /// <summary>
        /// Removes a registered installation, identified by serial number, product, version and
        /// hardware ID within an open session. A call that returns without a SOAP fault counts as
        /// success, and the error is then null.
        /// </summary>
        public bool UnregisterSoftwareInstallation(string sessionID, string softwareSerialNumber, string softwareProductIdentifier, string softwareVersionNumber, string hardwareID, QuaviTia.SubscriptionLicenceService.Property[] properties, out global::QuaviTia.CYDEVIA.SLS.Core.Error error)
        {
            string funcName = "UnregisterSoftwareInstallation";
            _log.Debug(string.Format("Entering {0}", funcName));

            bool funcRet = false;
            try
            {
                QuaviTia.SubscriptionLicenceService.UnregisterSoftwareInstallation request = new QuaviTia.SubscriptionLicenceService.UnregisterSoftwareInstallation()
                {
                    SessionID = sessionID,
                    SerialNumber = softwareSerialNumber,
                    SoftwareID = softwareProductIdentifier,
                    VersionID = softwareVersionNumber,
                    HardwareSignature = hardwareID,
                    Properties = properties
                };

                StringBuilder debugString = new StringBuilder("Calling UnregisterSoftwareInstallation web service with the following parameters:");
                debugString.AppendFormat("\n {0,30} : {1}", "SessionID", sessionID);
                debugString.AppendFormat("\n {0,30} : {1}", "Serial Number", softwareSerialNumber);
                debugString.AppendFormat("\n {0,30} : {1}", "Software ID", softwareProductIdentifier);
                debugString.AppendFormat("\n {0,30} : {1}", "Version Number", softwareVersionNumber);
                debugString.AppendFormat("\n {0,30} : {1}", "Hardware Signature", hardwareID);
                if (properties != null)
                {
                    debugString.AppendFormat("\n {0, 30} :", "Properties");
                    foreach (QuaviTia.SubscriptionLicenceService.Property addInfo in properties)
                    {
                        debugString.AppendFormat("\n {0, 40} [{1}]", addInfo.Name, addInfo.Value);
                    }
                }

                _log.Info(debugString.ToString());

                _service.UnregisterSoftwareInstallation(request);
                funcRet = true;
                error = null;
            }
            catch (SoapException soapError)
            {
                _log.Error(string.Format("{0} - SOAP exception: {1}", funcName, soapError.Message));

                funcRet = false;
                error = TransformSoapExceptionIntoError(soapError);
            }

            _log.Debug(String.Format("Leaving  {0}. Return value = {1}", funcName, funcRet));
            return funcRet;
        }

        /// <summary>
        /// Lists the installations registered for a serial number, product and version, returning
        /// the service's Base64 payload decoded to UTF-8 text. Success and error come from the
        /// decoder. This path returns from inside the try, so the closing "Leaving" debug line is
        /// written only after a SOAP fault.
        /// </summary>
        public bool GetSoftwareInstallations(string sessionID, string softwareSerialNumber, string softwareProductIdentifier, string softwareVersionNumber, out string softwareInstallations, out global::QuaviTia.CYDEVIA.SLS.Core.Error error)
        {
            string funcName = "GetSoftwareInstallations";
            _log.Debug(string.Format("Entering {0}", funcName));

            bool funcRet = false;
            try
            {
                QuaviTia.SubscriptionLicenceService.GetSoftwareInstallations request = new QuaviTia.SubscriptionLicenceService.GetSoftwareInstallations()
                {
                    SessionID = sessionID,
                    SerialNumber = softwareSerialNumber,
                    SoftwareID = softwareProductIdentifier,
                    VersionID = softwareVersionNumber
                };

                StringBuilder debugString = new StringBuilder("Calling GetSoftwareInstallations web service with the following parameters:");
                debugString.AppendFormat("\n {0,30} : {1}", "SessionID", sessionID);
                debugString.AppendFormat("\n {0,30} : {1}", "Serial Number", softwareSerialNumber);
                debugString.AppendFormat("\n {0,30} : {1}", "Software ID", softwareProductIdentifier);
                debugString.AppendFormat("\n {0,30} : {1}", "Version Number", softwareVersionNumber);

                _log.Info(debugString.ToString());

                QuaviTia.SubscriptionLicenceService.GetSoftwareInstallationsResponse response = _service.GetSoftwareInstallations(request);
                
                // A null or malformed payload makes the decoder return false with code 100 and an
                // empty installations string.
                funcRet = _base64EncodingHelper.Decode(response.SignedSoftwareInstallations, out softwareInstallations, out error);
                _log.Debug(String.Format("{0} - Installations document returned from web service:\n{1}", funcName, softwareInstallations));

                return funcRet;
            }
            catch (SoapException soapError)
            {
                _log.Error(string.Format("{0} - SOAP exception: {1}", funcName, soapError.Message));

                funcRet = false;
                error = TransformSoapExceptionIntoError(soapError);
                softwareInstallations = String.Empty;
            }

            _log.Debug(String.Format("Leaving  {0}. Return value = {1}", funcName, funcRet));
            return funcRet;
        }

        /// <summary>
        /// Reports a licence infringement, sending the caller's infringement code and free-text
        /// details along with the installation identifiers. Both values go into the request
        /// unchanged and are also written to the Info log.
        /// </summary>
        public bool NotifyLicenceInfringement(string sessionID, string softwareSerialNumber, string softwareProductIdentifier, string softwareVersionNumber, string hardwareID, string infringementCode, string infringementDetails, QuaviTia.SubscriptionLicenceService.Property[] properties, out global::QuaviTia.CYDEVIA.SLS.Core.Error error)
        {
            string funcName = "NotifyLicenceInfringement";
            _log.Debug(string.Format("Entering {0}", funcName));

            bool funcRet = false;
            try
            {
                QuaviTia.SubscriptionLicenceService.NotifyLicenceInfringement request = new QuaviTia.SubscriptionLicenceService.NotifyLicenceInfringement()
                {
                    SessionID = sessionID,
                    SerialNumber = softwareSerialNumber,
                    InfringementCode = infringementCode,
                    InfringementDetails = infringementDetails,
                    SoftwareID = softwareProductIdentifier,
                    VersionID = softwareVersionNumber,
                    HardwareSignature = hardwareID,
                    Properties = properties
                };

                StringBuilder debugString = new StringBuilder("Calling NotifyLicenceInfringement web service with the following parameters:");
                debugString.AppendFormat("\n {0,30} : {1}", "SessionID", sessionID);
                debugString.AppendFormat("\n {0,30} : {1}", "Serial Number", softwareSerialNumber);
                debugString.AppendFormat("\n {0,30} : {1}", "Software ID", softwareProductIdentifier);
                debugString.AppendFormat("\n {0,30} : {1}", "Version Number", softwareVersionNumber);
                debugString.AppendFormat("\n {0,30} : {1}", "Hardware Signature", hardwareID);
                debugString.AppendFormat("\n {0,30} : {1}", "Infringement Code", infringementCode);
                debugString.AppendFormat("\n {0,30} : {1}", "Infringement Details", infringementDetails);
                if (properties != null)
                {
                    debugString.AppendFormat("\n {0, 30} :", "Properties");
                    foreach (QuaviTia.SubscriptionLicenceService.Property addInfo in properties)
                    {
                        debugString.AppendFormat("\n {0, 40} [{1}]", addInfo.Name, addInfo.Value);
                    }
                }

                _log.Info(debugString.ToString());

                // As with the other operations that return no data, only the absence of a SOAP
                // fault is checked before success is reported.
                _service.NotifyLicenceInfringement(request);
                funcRet = true;
                error = null;
            }
            catch (SoapException soapError)
            {
                _log.Error(string.Format("{0} - SOAP exception: {1}", funcName, soapError.Message));

                funcRet = false;
                error = TransformSoapExceptionIntoError(soapError);
            }

            _log.Debug(String.Format("Leaving  {0}. Return value = {1}", funcName, funcRet));
            return funcRet;
        }

        /// <summary>
        /// Makes no service call and uses none of its arguments. It logs a warning and returns
        /// false with entitlement and error both null, so this false comes without an error object.
        /// </summary>
        public bool RegisterCustomerAndSoftware(
            string sourceID,
            string sourceVersion,
            string companyName,
            string companyAddressStreet1,
            string companyAddressStreet2,
            string companyAddressTown,
            string companyAddressCounty,
            string companyAddressCountry,
            string companyAddressPostcode,
            string primaryContactPassportID,
            string primaryContactPassportPassword,
            string primaryContactTitle,
            string primaryContactForename,
            string primaryContactMiddleInitial,
            string primaryContactSurname,
            string primaryContactTelephoneNumber,
            string primaryContactMobileNumber,
            string primaryContactFacsimileNumber,
            string primaryContactEmailAddress,
            QuaviTia.SubscriptionLicenceService.Property[] customerProperties,
            string installationHardwareSignature,
            QuaviTia.SubscriptionLicenceService.Property[] softwareProperties,
            string softwareSerialNumber,
            string softwareProductIdentifier,
            string softwareVersionNumber,
            out string entitlement,
            out global::QuaviTia.CYDEVIA.SLS.Core.Error error)
        {
            string funcName = "RegisterCustomerAndSoftware";
            _log.Warn(string.Format("Entering {0} *** NOT SUPPORTED ***", funcName));

            entitlement = null;
            error = null;
            return false;
        }

        /// <summary>
        /// Like RegisterCustomerAndSoftware, it makes no service call and always returns false with
        /// null entitlement and error, whatever session or installation data is passed.
        /// </summary>
        public bool RegisterSoftware(string sessionID, string installationHardwareSignature, string softwareSerialNumber, string softwareProductIdentifier, string softwareVersionNumber, QuaviTia.SubscriptionLicenceService.Property[] properties, out string entitlement, out global::QuaviTia.CYDEVIA.SLS.Core.Error error)
        {
            string funcName = "RegisterSoftware";
            _log.Warn(string.Format("Entering {0} *** NOT SUPPORTED ***", funcName));

            error = null;
            entitlement = null;
            return false;
        }
    }
}
