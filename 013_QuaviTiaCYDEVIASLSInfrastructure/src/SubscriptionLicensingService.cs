/*
 * Implements the subscription licensing calls on top of two collaborators: a software repository
 * that builds, refreshes, validates and queries entitlement, installation and licence data, and a
 * registrar that opens and closes sessions, registers and unregisters installations and reports
 * connectivity. Every public method follows the same shape: log entry, build a response, run a
 * chain of boolean steps that stops at the first failure, collect Error objects, and derive the
 * response state from the outcome. Any exception is caught and turned into a code 999 error, so
 * callers see failures in the response rather than as exceptions. Most methods end by calling
 * SetInternetFlag, which adds a connectivity error and flag after the state has been chosen.
 */
using System;
using log4net;
using QuaviTia.CYDEVIA.SLS.Core;

namespace QuaviTia.CYDEVIA.SLS.Infrastructure
{
    /// <summary>
    /// Registrar sessions are opened with InitialiseSession and closed with CloseSession inside
    /// each operation, so no session is held between calls.
    /// </summary>
    public class SubscriptionLicensingService : ISubscriptionLicensingService
    {
        /// <summary>
        /// Used for signed documents, entitlements, installations and licence matching, both
        /// locally and via refresh.
        /// </summary>
        private readonly ISoftwareRepository _softwareRepository;
        /// <summary>
        /// Used for session handling, registration, unregistration, infringement notices and
        /// connectivity checks.
        /// </summary>
        private readonly ISoftwareRegistrar _softwareRegistrar;

        /// <summary>
        /// One static logger shared by all instances of this class.
        /// </summary>
        private static readonly ILog _log = LogManager.GetLogger(typeof(SubscriptionLicensingService));

        /// <summary>
        /// Internal, so instances can only be built inside this assembly. The dependencies are
        /// stored as given, without any null check.
        /// </summary>
        internal SubscriptionLicensingService(ISoftwareRepository softwareRepository, ISoftwareRegistrar softwareRegistrar)
        {
            const string methodName = "Constructor";
            _log.Debug(string.Format("Entering {0}", methodName));

            _softwareRepository = softwareRepository;
            _softwareRegistrar = softwareRegistrar;

            _log.Debug(string.Format("Leaving  {0}", methodName));
        }

        /// <summary>
        /// Gets the entitlement through GetEntitlement, then asks the repository for the licences
        /// in it that match the software descriptor. The state is Error if either step returns
        /// false, Warning if both succeed but errors were collected, and Success otherwise. For
        /// example, suppose the entitlement refresh adds one error but still returns true, and
        /// matching then succeeds. The result is Warning, with the licences filled in.
        /// </summary>
        public ISLSSoftwareLicenceResponse GetSoftwareLicence(CustomerDescriptor customerDescriptor, SoftwareDescriptor softwareDescriptor)
        {
            const string methodName = "GetSoftwareLicence";
            _log.Debug(string.Format("Entering {0}", methodName));
            _log.Info(string.Format("=== Call to SDK method {0} ===", methodName));

            SLSSoftwareLicenceResponse response = new SLSSoftwareLicenceResponse();
            // Stays null unless SelectMatchingLicences runs. It is assigned to the response after
            // the try block, so it is assigned whether or not an exception occurred.
            System.Collections.Generic.List<ISLSSoftware> matchingLicences = null;

            try
            {
                bool retVal = true;

                ISLSEntitlement entitlement = null;
                System.Collections.Generic.List<Error> entitlementErrors = null;
                retVal = GetEntitlement(customerDescriptor, softwareDescriptor, out entitlement, out entitlementErrors);
                // GetEntitlement always creates this list, so AddRange gets a non-null list even
                // when validation fails early.
                response.Errors.AddRange(entitlementErrors);

                if (retVal)
                {
                    // Only reached when GetEntitlement returned true, after its validation step
                    // has replaced the placeholder entitlement.
                    _log.Info(string.Format("{0} - Successfully retrieved entitlement with {1} licences", methodName, entitlement.Software.Count));

                    Error selectErrorLog = null;
                    retVal = _softwareRepository.SelectMatchingLicences(entitlement, softwareDescriptor, out matchingLicences, out selectErrorLog);
                    // The repository may report an error while still returning true. Such an error
                    // is kept and turns the state into Warning rather than Error.
                    if (selectErrorLog != null)
                    {
                        response.Errors.Add(selectErrorLog);
                    }
                }

                // This ladder runs before SetInternetFlag, so a missing connection adds an error
                // without downgrading a Success state to Warning.
                if (!retVal){
                    response.State = SLSResponseState.Error;
                }
                else if (response.Errors.Count > 0){
                    response.State = SLSResponseState.Warning;
                }
                else{
                    response.State = SLSResponseState.Success;
                }
            }
            catch (Exception e)
            {
                _log.Error(string.Format("{0} - Caught exception:", methodName), e);

                Error ex = new Error();
                ex.Code = 999;
                ex.Name = e.Message;
                ex.Description = e.Message;

                response.State = SLSResponseState.Error;
                response.Errors.Add(ex);
            }

            // Called after the try/catch, so connectivity is reported even when an exception was
            // caught.
            SetInternetFlag(response);

            response.SoftwareLicences = matchingLicences;

            _log.Info(string.Format("{0} - Returning with state        = {1}", methodName, response.State));
            _log.Info(string.Format("{0} - Number of matching licences = {1}", methodName, response.SoftwareLicences.Count));
            _log.Info(string.Format("{0} - Number of errors            = {1}", methodName, response.Errors.Count));
            _log.Debug(string.Format("Leaving  {0}", methodName));

            return response;
        }

        /// <summary>
        /// Runs the same GetEntitlement pipeline as GetSoftwareLicence but stops before licence
        /// matching, and returns the entitlement itself. The state rules are the same: Error if the
        /// pipeline returned false, Warning if errors were collected, Success otherwise.
        /// </summary>
        public ISLSEntitlementResponse GetEntitlementForCustomer(CustomerDescriptor customerDescriptor, SoftwareDescriptor softwareDescriptor)
        {
            const string methodName = "GetEntitlementForCustomer";
            _log.Debug(string.Format("Entering {0}", methodName));
            _log.Info(string.Format("=== Call to SDK method {0} ===", methodName));

            SLSEntitlementResponse response = new SLSEntitlementResponse();
            // Declared outside the try block so it can be placed on the response after an
            // exception. GetEntitlement assigns it to a fresh SLSEntitlement before doing any
            // work.
            ISLSEntitlement entitlement = null;

            try
            {
                System.Collections.Generic.List<Error> entitlementErrors = null;
                bool retVal = GetEntitlement(customerDescriptor, softwareDescriptor, out entitlement, out entitlementErrors);
                response.Errors.AddRange(entitlementErrors);

                if (!retVal){
                    response.State = SLSResponseState.Error;
                }
                else if (response.Errors.Count > 0){
                    response.State = SLSResponseState.Warning;
                }
                else{
                    response.State = SLSResponseState.Success;
                }
            }
            catch (Exception e)
            {
                _log.Error(string.Format("{0} - Caught exception:", methodName), e);

                Error ex = new Error();
                ex.Code = 999;
                ex.Name = e.Message;
                ex.Description = e.Message;

                response.State = SLSResponseState.Error;
                response.Errors.Add(ex);
            }

            SetInternetFlag(response);

            // Assigned even when the state is Error. The caller then receives the placeholder, or
            // whatever the repository produced, and should check State first.
            response.Entitlement = entitlement;

            _log.Info(string.Format("{0} - Returning with state = {1}", methodName, response.State));
            _log.Info(string.Format("{0} - Number of errors     = {1}", methodName, response.Errors.Count));
            _log.Debug(string.Format("Leaving  {0}", methodName));

            return response;
        }

        /// <summary>
        /// Validates the descriptor, then queries the repository for installations matching the
        /// customer and software. Both steps share one error variable, and the second runs only if
        /// the first succeeded. Unlike the other calls, this one does not check connectivity.
        /// </summary>
        public ISLSInstallationResponse GetInstallations(CustomerDescriptor customerDescriptor, SoftwareDescriptor softwareDescriptor)
        {
            const string methodName = "GetInstallations";
            _log.Debug(string.Format("Entering {0}", methodName));
            _log.Info(string.Format("=== Call to SDK method {0} ===", methodName));

            SLSInstallationResponse response = new SLSInstallationResponse();
            Error error = null;
            System.Collections.Generic.List<ISLSSoftwareInstallation> installations = null;

            try
            {
                // Short-circuit evaluation means the repository is queried only for a valid
                // descriptor. The repository's out error overwrites the validation error, which is
                // null at that point.
                if (ValidateSoftwareDescriptor(softwareDescriptor, out error) &&
                    _softwareRepository.SelectMatchingInstallations(customerDescriptor.CustomerIdentifier, softwareDescriptor, out installations, out error))
                {
                    // State and installations are set only when both steps return true. Otherwise
                    // State keeps the response's initial value unless an error is recorded below.
                    response.State = SLSResponseState.Success;
                    response.Installations = installations;
                }
            }
            catch (Exception e)
            {
                _log.Error(string.Format("{0} - Caught exception:", methodName), e);

                error = new Error();
                error.Code = 999;
                error.Name = e.Message;
                error.Description = e.Message;
            }

            // An error from validation, from the repository or from the catch block marks the
            // whole response as Error.
            if (error != null)
            {
                response.Errors.Add(error);
                response.State = SLSResponseState.Error;
            }

            _log.Info(string.Format("{0} - Returning with state    = {1}", methodName, response.State));
            _log.Info(string.Format("{0} - Number of Installations = {1}", methodName, response.Installations.Count));
            _log.Info(string.Format("{0} - Number of errors        = {1}", methodName, response.Errors.Count));
            _log.Debug(string.Format("Leaving  {0}", methodName));
        
            return response;
        }

        /// <summary>
        /// Passes the customer ID straight to the repository's refresh. The state follows the
        /// repository's boolean result, and any error it reports is attached separately.
        /// </summary>
        public ISLSResponse ForceRefresh(string customerID)
        {
            const string methodName = "ForceRefresh";
            _log.Debug(string.Format("Entering {0} for customerID {1}", methodName, customerID));
            _log.Info(string.Format("=== Call to SDK method {0} ===", methodName));

            SLSResponse response = new SLSResponse();
            Error error = null;

            try
            {
                if (_softwareRepository.ForceRefresh(customerID, out error))
                {
                    response.State = SLSResponseState.Success;
                }
                else
                {
                    response.State = SLSResponseState.Error;
                }
            }
            catch (Exception e)
            {
                _log.Error(string.Format("{0} - Caught exception:", methodName), e);

                error = new Error();
                error.Code = 999;
                error.Name = e.Message;
                error.Description = e.Message;

                response.State = SLSResponseState.Error;
            }

            // The repository can hand back an error even when it returned true. In that case the
            // error is attached while the state stays Success.
            if (error != null)
            {
                response.Errors.Add(error);
            }

            SetInternetFlag(response);

            _log.Info(string.Format("{0} - Returning with state = {1}", methodName, response.State));
            _log.Info(string.Format("{0} - Number of errors     = {1}", methodName, response.Errors.Count));
            _log.Debug(string.Format("Leaving  {0}", methodName));

            return response;
        }

        /// <summary>
        /// Registers a new installation with the registrar, then refreshes and validates the local
        /// installations store. Registration problems make the response Error. Problems during the
        /// refresh or validation are only added as errors, which gives a Warning state, because
        /// retVal is left true.
        /// </summary>
        public ISLSResponse RegisterInstallation(CustomerDescriptor customerDescriptor, SoftwareDescriptor softwareDescriptor)
        {
            const string methodName = "RegisterInstallation";
            _log.Debug(string.Format("Entering {0}", methodName));
            _log.Info(string.Format("=== Call to SDK method {0} ===", methodName));

            SLSResponse response = new SLSResponse();

            try
            {
                bool retVal = true;

                // Stricter than ValidateSoftwareDescriptor: customer ID, serial number, product ID
                // and version are all required here. A serial number alone is not enough.
                if (string.IsNullOrEmpty(customerDescriptor.CustomerIdentifier) ||
                    string.IsNullOrEmpty(softwareDescriptor.SerialNumber) ||
                    string.IsNullOrEmpty(softwareDescriptor.ProductIdentifier) ||
                    string.IsNullOrEmpty(softwareDescriptor.VersionNumber))
                {
                    retVal = false;
                    _log.Error(string.Format("{0} - Insufficient software details: CustomerID [{1}], SerialNo [{2}], SoftwareID [{3}], Version [{4}]",
                        methodName, customerDescriptor.CustomerIdentifier, softwareDescriptor.SerialNumber,
                        softwareDescriptor.ProductIdentifier, softwareDescriptor.VersionNumber));

                    Error ex = new Error();
                    // Code 208 is specific to registration, while the shared descriptor validation
                    // uses 206.
                    ex.Code = 208;
                    ex.Name = "Missing Software Details Error";
                    ex.Description = "Customer ID, serial number, software ID and version are all required";

                    response.Errors.Add(ex);
                }

                if (retVal)
                {
                    // The session must be opened before RegisterInstallation is called on the
                    // registrar. It is closed further down, after the local refresh.
                    _softwareRegistrar.InitialiseSession(customerDescriptor, softwareDescriptor);

                    // Copies only serial, product ID and version into a new software object for
                    // the registrar. Other descriptor fields are not passed on.
                    SLSSoftware software = new SLSSoftware();
                    software.SoftwareSerialNumber = softwareDescriptor.SerialNumber;
                    software.SoftwareID = softwareDescriptor.ProductIdentifier;
                    software.SoftwareVersion = softwareDescriptor.VersionNumber;

                    Error registerErrorLog = null;
                    if (!_softwareRegistrar.RegisterInstallation(software, out registerErrorLog))
                    {
                        _log.Error(string.Format("{0} - Failed to register installation for serialNo: {1}, productID: {2} and version {3}",
                            methodName, software.SoftwareSerialNumber, software.SoftwareID, software.SoftwareVersion));
                        retVal = false;
                        response.Errors.Add(registerErrorLog);
                    }
                }

                if (retVal)
                {
                    // We need to refresh (and then validate) the local installations store now, if possible
                    _log.Info(string.Format("{0} - Refreshing local installations file", methodName));
                    Error searchErrorLog = null;
                    // Don't need to return installations here - they'll be retrieved by the subsequent validate call
                    bool refreshed = _softwareRepository.CreateOrRefreshInstallations(customerDescriptor.CustomerIdentifier, out searchErrorLog, true);
                    if (searchErrorLog != null)
                    {
                        response.Errors.Add(searchErrorLog);
                    }

                    // Validation is attempted only after a successful refresh. The installations
                    // list it returns is not used here.
                    if (refreshed)
                    {
                        _log.Info(string.Format("{0} - Validating local installations file", methodName));
                        System.Collections.Generic.List<ISLSSoftwareInstallation> installations = new System.Collections.Generic.List<ISLSSoftwareInstallation>();
                        Error validateErrorLog = null;
                        if (!_softwareRepository.ValidateInstallations(customerDescriptor.CustomerIdentifier, out installations, out validateErrorLog))
                        {
                            response.Errors.Add(validateErrorLog);
                        }
                    }
                }

                // Reached on every path that does not throw, including when validation stopped the
                // method before a session was opened. An exception skips it.
                _softwareRegistrar.CloseSession();
                
                if (!retVal)
                {
                    response.State = SLSResponseState.Error;
                }
                else if (response.Errors.Count > 0)
                {
                    response.State = SLSResponseState.Warning;
                }
                else
                {
                    response.State = SLSResponseState.Success;
                }
            }
            catch (Exception e)
            {
                _log.Error(string.Format("{0} - Caught exception:", methodName), e);

                Error error = new Error();
                error.Code = 999;
                error.Name = e.Message;
                error.Description = e.Message;

                response.Errors.Add(error);
                response.State = SLSResponseState.Error;
            }

            SetInternetFlag(response);

            _log.Info(string.Format("{0} - Returning with state = {1}", methodName, response.State));
            _log.Info(string.Format("{0} - Number of errors     = {1}", methodName, response.Errors.Count));
            _log.Debug(string.Format("Leaving  {0}", methodName));

            return response;
        }

        /// <summary>
        /// Unregisters the installation behind the first licence that matches the descriptor. The
        /// steps run in order: validate the descriptor, open a session, create the entitlement,
        /// validate it, select matching licences, unregister, force a local refresh, close the
        /// session. Each step runs only if the previous ones succeeded.
        /// </summary>
        public ISLSResponse UnregisterInstallation(CustomerDescriptor customerDescriptor, SoftwareDescriptor softwareDescriptor)
        {
            const string methodName = "UnregisterInstallation";
            _log.Debug(string.Format("Entering {0}", methodName));
            _log.Info(string.Format("=== Call to SDK method {0} ===", methodName));

            SLSResponse response = new SLSResponse();
            // A single error slot is shared by every step and overwritten by each repository or
            // registrar call. The final state depends only on whether it ends non-null, not on
            // retVal.
            Error error = null;

            try
            {
                ISLSEntitlement entitlement = null;
                System.Collections.Generic.List<ISLSSoftware> matchingLicences = null;

                // Validate software parameters
                bool retVal = ValidateSoftwareDescriptor(softwareDescriptor, out error);
                if (retVal)
                {
                    // Open a connection to the server
                    _softwareRegistrar.InitialiseSession(customerDescriptor, softwareDescriptor);

                    // Create or update this customer's entitlement
                    _softwareRepository.CreateEntitlement(customerDescriptor, softwareDescriptor, out error);
                    // CreateEntitlement's return value is ignored. Failure is detected only
                    // through a non-null error.
                    if (error != null)
                    {
                        retVal = false;
                    }
                }

                if (retVal)
                {
                    // retrieve entitlement document
                    retVal = _softwareRepository.ValidateEntitlement(customerDescriptor.CustomerIdentifier, out entitlement, out error);
                }

                if (retVal)
                {
                    // Identify matching licence
                    retVal = _softwareRepository.SelectMatchingLicences(entitlement, softwareDescriptor, out matchingLicences, out error);
                }

                if (retVal)
                {
                    _log.Info(string.Format("{0} - Successfully retrieved entitlement for customerID {1} with {2} matching licences",
                        methodName, entitlement.CustomerIdentifier, matchingLicences.Count));

                    // Only the first match is unregistered. For example, with three matching
                    // licences, matchingLicences[0] is sent to the registrar and the other two are
                    // left as they are.
                    if (matchingLicences.Count > 1)
                    {
                        _log.Warn(string.Format("{0} - Multiple matching licences. Only attempting to unregister this installation against the first", methodName));
                    }

                    // Unregister the software
                    if (!_softwareRegistrar.UnregisterInstallation(matchingLicences[0], out error))
                    {
                        _log.Error(string.Format("{0} - Failed to unregister installation for serialNo {1}", methodName, matchingLicences[0].SoftwareSerialNumber));
                        retVal = false;
                    }
                }

                if (retVal)
                {
                    // force a refresh on the local files
                    _log.Info(string.Format("{0} - Refreshing local data files", methodName));
                    // The refresh result is ignored, but its error output replaces the slot. A
                    // refresh error therefore makes the whole call Error even though the
                    // unregistration succeeded.
                    _softwareRepository.ForceRefresh(customerDescriptor.CustomerIdentifier, out error);
                }

                // close the connection
                _softwareRegistrar.CloseSession();
            }
            catch (Exception e)
            {
                _log.Error(string.Format("{0} - Caught exception:", methodName), e);

                error = new Error();
                error.Code = 999;
                error.Name = e.Message;
                error.Description = e.Message;
            }

            // This is the only place the state is set. Success simply means no step left an error
            // behind.
            if (error != null)
            {
                response.Errors.Add(error);
                response.State = SLSResponseState.Error;
            }
            else
            {
                response.State = SLSResponseState.Success;
            }

            SetInternetFlag(response);

            _log.Info(string.Format("{0} - Returning with state = {1}", methodName, response.State));
            _log.Info(string.Format("{0} - Number of errors     = {1}", methodName, response.Errors.Count));
            _log.Debug(string.Format("Leaving  {0}", methodName));

            return response;
        }

        /// <summary>
        /// Reports an infringement for a licence to the registrar. It builds the customer and
        /// software descriptors that InitialiseSession needs from the licence itself plus the
        /// infringement's app properties. The state starts as Error and becomes Success only when
        /// the registrar reports success.
        /// </summary>
        public ISLSResponse NotifyLicenceInfringement(ISLSSoftware softwareLicence, InfringementDescriptor infringementDescriptor)
        {
            const string methodName = "NotifyLicenceInfringement";
            _log.Debug(string.Format("Entering {0}", methodName));
            _log.Info(string.Format("=== Call to SDK method {0} ===", methodName));

            SLSResponse response = new SLSResponse();
            Error error = null;
            response.State = SLSResponseState.Error;

            try
            {
                // Only the customer ID, serial number and app properties are filled in. Product ID
                // and version stay unset, and ValidateSoftwareDescriptor is not called.
                CustomerDescriptor customerD = new CustomerDescriptor();
                customerD.CustomerIdentifier = softwareLicence.CustomerIdentifier;

                SoftwareDescriptor softwareD = new SoftwareDescriptor();
                softwareD.SerialNumber = softwareLicence.SoftwareSerialNumber;
                softwareD.AppProperties = infringementDescriptor.AppProperties;

                // Open a connection to the registration server
                _softwareRegistrar.InitialiseSession(customerD, softwareD);

                if (_softwareRegistrar.NotifyLicenceInfringement(softwareLicence, infringementDescriptor, out error))
                {
                    response.State = SLSResponseState.Success; // We won't force the local data to refresh
                }

                // close connection to the server
                _softwareRegistrar.CloseSession();
            }
            catch (Exception e)
            {
                _log.Error(string.Format("{0} - Caught exception:", methodName), e);

                error = new Error();
                error.Code = 999;
                error.Name = e.Message;
                error.Description = e.Message;
            }

            if (error != null)
            {
                response.Errors.Add(error);
            }

            SetInternetFlag(response);

            _log.Info(string.Format("{0} - Returning with state = {1}", methodName, response.State));
            _log.Info(string.Format("{0} - Number of errors     = {1}", methodName, response.Errors.Count));
            _log.Debug(string.Format("Leaving  {0}", methodName));

            return response;
        }

        /// <summary>
        /// Asks the repository to write an entitlement request to the given file path for the
        /// customer and software. The state starts as Error and is raised to Success only on a true
        /// result. No connectivity check is made.
        /// </summary>
        public ISLSResponse CreateEntitlementRequest(string fullTargetFileName, CustomerDescriptor customerDescriptor, SoftwareDescriptor softwareDescriptor)
        {
            const string methodName = "CreateEntitlementRequest";
            _log.Debug(string.Format("Entering {0}", methodName));
            _log.Info(string.Format("=== Call to SDK method {0} ===", methodName));

            SLSResponse response = new SLSResponse();
            Error error = null;
            response.State = SLSResponseState.Error;

            try
            {
                if (_softwareRepository.CreateEntitlementRequest(fullTargetFileName, customerDescriptor, softwareDescriptor, out error))
                {
                    response.State = SLSResponseState.Success;
                }
            }
            catch (Exception e)
            {
                _log.Error(string.Format("{0} - Caught exception:", methodName), e);

                error = new Error();
                error.Code = 999;
                error.Name = e.Message;
                // Unlike the other catch blocks, the description adds a context prefix to the
                // exception message.
                error.Description = "Failed to create entitlement request: " + e.Message;
            }

            if (error != null)
            {
                response.Errors.Add(error);
            }

            _log.Info(string.Format("{0} - Returning with state = {1}", methodName, response.State));
            _log.Info(string.Format("{0} - Number of errors     = {1}", methodName, response.Errors.Count));
            _log.Debug(string.Format("Leaving  {0}", methodName));

            return response;
        }

        /// <summary>
        /// Loads an entitlement from the given file through the repository. As with the request
        /// file, the state is preset to Error and connectivity is not checked.
        /// </summary>
        public ISLSResponse ImportEntitlement(string fullSourceFileName)
        {
            const string methodName = "ImportEntitlement";
            _log.Debug(string.Format("Entering {0}", methodName));
            _log.Info(string.Format("=== Call to SDK method {0} ===", methodName));

            SLSResponse response = new SLSResponse();
            Error error = null;
            response.State = SLSResponseState.Error;

            try
            {
                if (_softwareRepository.ImportEntitlement(fullSourceFileName, out error))
                {
                    response.State = SLSResponseState.Success;
                }
            }
            catch (Exception e)
            {
                _log.Error(string.Format("{0} - Caught exception:", methodName), e);

                error = new Error();
                error.Code = 999;
                error.Name = e.Message;
                error.Description = "Failed to import entitlement file: " + e.Message;
            }

            if (error != null)
            {
                response.Errors.Add(error);
            }

            _log.Info(string.Format("{0} - Returning with state = {1}", methodName, response.State));
            _log.Info(string.Format("{0} - Number of errors     = {1}", methodName, response.Errors.Count));
            _log.Debug(string.Format("Leaving  {0}", methodName));

            return response;
        }

        #region Private methods

        /// <summary>
        /// Shared entitlement pipeline for GetSoftwareLicence and GetEntitlementForCustomer. It
        /// validates the descriptor, opens a registrar session, creates or refreshes the signed
        /// documents, validates them to get the entitlement and installations, then registers
        /// missing hardware. Each step runs only if the earlier ones returned true, and every error
        /// along the way is collected into errors.
        /// </summary>
        private bool GetEntitlement(CustomerDescriptor customerDescriptor, SoftwareDescriptor softwareDescriptor, out ISLSEntitlement entitlement, out System.Collections.Generic.List<Error> errors)
        {
            const string methodName = "GetEntitlement";
            _log.Debug(string.Format("Entering {0}", methodName));

            bool retVal = true;
            // Both out values are set before any step runs, so callers never receive nulls from an
            // early validation failure. The placeholder entitlement is replaced only by
            // ValidateSignedDocuments.
            entitlement = new SLSEntitlement();
            errors = new System.Collections.Generic.List<Error>();

            // Validate software parameters
            System.Collections.Generic.List<ISLSSoftwareInstallation> matchingInstallations = null;
            Error ex = null;
            retVal = ValidateSoftwareDescriptor(softwareDescriptor, out ex);
            if (ex != null)
            {
                errors.Add(ex);
            }

            if (retVal)
            {
                // Open a connection to the registration server
                _softwareRegistrar.InitialiseSession(customerDescriptor, softwareDescriptor);

                System.Collections.Generic.List<Error> refreshErrors = null;
                retVal = _softwareRepository.CreateOrRefreshSignedDocuments(customerDescriptor, softwareDescriptor, out refreshErrors);
                // The repository's list is merged as-is. It may contain errors even when the
                // refresh returned true, and these become warnings for the caller.
                errors.AddRange(refreshErrors);
            }

            if (retVal)
            {
                Error validateErrorLog = null;
                // Fills the entitlement and installation list used by the hardware step below. If
                // this returns false, the hardware step is skipped.
                retVal = _softwareRepository.ValidateSignedDocuments(customerDescriptor.CustomerIdentifier, out entitlement, out matchingInstallations, out validateErrorLog);
                if (validateErrorLog != null)
                {
                    errors.Add(validateErrorLog);
                }
            }

            if (retVal)
            {
                Error registerErrorLog = null;
                // Passed by reference so the repository can update both the entitlement and the
                // installations. Its return value is ignored, so a failure here only adds an error
                // and leaves retVal true.
                _softwareRepository.RegisterMissingHardware(customerDescriptor, softwareDescriptor, ref entitlement, ref matchingInstallations, out registerErrorLog);
                if (registerErrorLog != null)
                {
                    errors.Add(registerErrorLog);
                }
            }

            // close connection to the server
            _softwareRegistrar.CloseSession();

            _log.Debug(string.Format("Leaving  {0}. Return value = {1}", methodName, retVal));

            return retVal;
        }

        /// <summary>
        /// Accepts either a serial number or a product ID together with a version. For example,
        /// serial "" with product "P" and version "" fails with code 206, while serial "S" passes
        /// whatever the other two hold. A null descriptor throws, which the calling method's catch
        /// turns into a 999 error.
        /// </summary>
        private bool ValidateSoftwareDescriptor(SoftwareDescriptor softwareDescriptor, out Error error)
        {
            const string methodName = "ValidateSoftwareDescriptor";
            _log.Debug(string.Format("Entering {0}", methodName));

            bool retVal = true;
            error = null;

            if (string.IsNullOrEmpty(softwareDescriptor.SerialNumber))
            {
                if (string.IsNullOrEmpty(softwareDescriptor.ProductIdentifier) || string.IsNullOrEmpty(softwareDescriptor.VersionNumber))
                {
                    retVal = false;
                    _log.Error(string.Format("{0} - Insufficient software details: SerialNo [{1}], SoftwareID [{2}], Version [{3}]",
                        methodName, softwareDescriptor.SerialNumber,
                        softwareDescriptor.ProductIdentifier, softwareDescriptor.VersionNumber));

                    error = new Error();
                    error.Code = 206;
                    error.Name = "Insufficient Software Details Error";
                    error.Description = "Either serial number or software ID and version must be specified";
                }
            }

            _log.Debug(string.Format("Leaving  {0}. Return value = {1}", methodName, retVal));

            return retVal;
        }

        /// <summary>
        /// Asks the registrar whether the internet can be reached and records the answer on the
        /// response. When it cannot, a code 207 error is appended. Callers run this after choosing
        /// the state, so the extra error never changes State.
        /// </summary>
        private void SetInternetFlag(ISLSResponse response)
        {
            const string methodName = "SetInternetFlag";
            _log.Debug(string.Format("Entering {0}", methodName));

            if (!_softwareRegistrar.IsInternetConnectionAvailable())
            {
                _log.Warn(string.Format("{0} - No internet connection found", methodName));

                Error ex = new Error();
                ex.Code = 207;
                ex.Name = "No Internet Connection Error";
                ex.Description = "Can't connect to the internet";

                response.Errors.Add(ex);
                response.IsInternetConnectionAvailable = false;
            }
            else
            {
                response.IsInternetConnectionAvailable = true;
            }

            _log.Debug(string.Format("Leaving  {0}", methodName));
        }
        #endregion
    }
}
