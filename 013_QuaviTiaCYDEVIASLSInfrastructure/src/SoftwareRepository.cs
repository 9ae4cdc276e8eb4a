using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Xml;

using log4net;
using QuaviTia.CYDEVIA.SLS.Core;

namespace QuaviTia.CYDEVIA.SLS.Infrastructure
{
    /// <summary>
    /// Software Repository class.
    /// i.e. encapsulates the main API functionality of the CYDEVIA Local Service (SLS)
    /// </summary> 
    internal class SoftwareRepository : ISoftwareRepository
    {
        #region Fields

        private readonly DeviceDescriptor _deviceDescriptor;
        private readonly IDocumentValidator _documentValidator;
        private readonly ISoftwareRegistrar _softwareRegistrar;
        private readonly ISoftwareFactory _softwareFactory;
        private readonly IDocumentFactory _documentFactory;
        private readonly IEntitlementFactory _entitlementFactory;
        private readonly IEntitlementRequestFactory _entitlementRequestFactory;
        private string _path = string.Empty;
        private string _sourceID = string.Empty;

        // Private Statics
        private static string FILE_SEARCHPATTERN = "*.xml";
        private static string FILE_EXTENSION = ".xml";
        private static string REPOSITORY_SUBFOLDER = @"Sage\SDK Licence";
        private static string ENTITLEMENT_DIR_EXTENSION = "licences";
        private static string INSTALLATION_DIR_EXTENSION = "installations";

        /// <summary>
        /// Internal logger
        /// </summary>
        private static readonly ILog _log = LogManager.GetLogger(typeof(SoftwareRepository));

        #endregion

        #region Constructors

        /// <summary>
        /// Constructs a software repository object based on a config object, device descriptor object and web service
        /// </summary>
        /// <param name="config">A configuration object containing specific configuration</param>
        /// <param name="deviceDescriptor">A device descriptor object</param>
        /// <param name="softwareRegistrar">A software registrar object</param>
        /// <param name="documentValidator">A document validator object</param>
        /// <param name="softwareFactory">A software factory object</param>
        /// <param name="documentFactory">A document factory object</param>
        /// <param name="entitlementFactory">A entitlement factory object</param>
        /// <param name="entitlementRequestFactory">A entitlement request factory object</param>
        public SoftwareRepository(ISLSConfig config,
            DeviceDescriptor deviceDescriptor,
            ISoftwareRegistrar softwareRegistrar,
            IDocumentValidator documentValidator,
            ISoftwareFactory softwareFactory,
            IDocumentFactory documentFactory,
            IEntitlementFactory entitlementFactory,
            IEntitlementRequestFactory entitlementRequestFactory)
        {
            const string methodName = "Constructor";

            _log.Debug(string.Format("Entering {0}", methodName));

            _deviceDescriptor = deviceDescriptor;
            _softwareRegistrar = softwareRegistrar;
            _documentValidator = documentValidator;
            _softwareFactory = softwareFactory;
            _documentFactory = documentFactory;
            _entitlementFactory = entitlementFactory;
            _entitlementRequestFactory = entitlementRequestFactory;

            _sourceID = config.SourceID;
            // The path must be set before the folders are created, because all three folder
            // helpers build on _path.
            _path = GetRepositoryPath(config);
            _log.Info(string.Format("{0} - Repository location: {1}", methodName, _path));

            // Create folders if they don't already exist
            CreateRepositoryFolder();
            // The parent folder is created first. Directory.CreateDirectory would also create
            // missing parents, so the order is not required for correctness.
            CreateEntitlementFolder();
            CreateInstallationFolder();

            _log.Debug(string.Format("Leaving  {0}", methodName));
        }

        #endregion

        #region ISoftwareRepository Implementation

        /// <summary>
        /// When no repository path is configured, the default is the "Sage\SDK Licence" folder
        /// under the machine-wide application data folder, which is shared by all users.
        /// </summary>
        public static string GetRepositoryPath(ISLSConfig config)
        {
            var path = string.Empty;

            if(string.IsNullOrEmpty(config.RepositoryPath))
            {
                path = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), REPOSITORY_SUBFOLDER);
            }
            else
            {
                path = config.RepositoryPath;
            }

            return path;
        }

        /// <summary>
        /// Creates a new entitlement if there isn't already one in the local repository
        /// Refreshes the entitlement
        /// Refreshes the installations
        /// </summary>
        /// <param name="customerDescriptor">A customer descriptor object</param>
        /// <param name="softwareDescriptor">A software descriptor object</param>
        /// <returns>A boolean value indicating if it was possible to create/refresh the signed documents or not</returns>
        public bool CreateOrRefreshSignedDocuments(CustomerDescriptor customerDescriptor, SoftwareDescriptor softwareDescriptor, out List<Error> errorList)
        {
            const string methodName = "CreateOrRefreshSignedDocuments";

            _log.Debug(string.Format("Entering {0}", methodName));

            var success = false;
            errorList = new List<Error>();

            // Create or refresh entitlement
            Error entitlementError;

            var entitlementSuccess = CreateOrRefreshEntitlement(customerDescriptor, softwareDescriptor, out entitlementError);

            if (entitlementError != null)
            {
                errorList.Add(entitlementError);
            }

            // Installations are touched only after the entitlement step succeeded. The method
            // returns true even when the installations step added an error to the list.
            if (entitlementSuccess == true)
            {
                // Create or refresh installations
                Error installationError;

                // The customer ID used here may have been filled in by the entitlement step, taken
                // from the serial lookup or from the downloaded document.
                CreateOrRefreshInstallations(customerDescriptor.CustomerIdentifier, out installationError);

                if (installationError != null)
                {
                    errorList.Add(installationError);
                }

                success = true;
            }
            else
            {
                // We can't do anything to the installations if there's a fatal problem with the entitlement
                _log.Warn(string.Format("{0} - Fatal error from entitlement so not checking installations file", methodName));
            }

            _log.Debug(string.Format("Leaving  {0}. Return value = {1}", methodName, success));

            return success;
        }

        /// <summary>
        /// Create an installations file if there there isn't one and try to refresh the installations file 
        /// </summary>
        /// <param name="customerID">A customer ID</param>
        /// <param name="error">An output error condition variable</param>
        /// <returns>A boolean value indicating if it was possible to create or refresh the installations file</returns>
        /// <preconditions>A customer ID and hardware signature is known</preconditions>
        public bool CreateOrRefreshInstallations(string customerID, out Error error, bool forceRefresh = false)
        {
            const string methodName = "CreateOrRefreshInstallations";

            _log.Debug(string.Format("Entering {0}", methodName));

            var success = false;
            error = null;

            // This returns true only when a new installations file was downloaded and saved. False
            // with a null error means the file was already there locally.
            bool doesInstallationExist = CreateInstallations(customerID, out error);

            if (error == null)
            {
                success = true;
                // The refresh runs only when no new file was downloaded just now, because a file
                // fetched a moment ago is taken as current. A failed refresh leaves success true,
                // so the caller can get true together with a non-null error describing the refresh
                // problem.
                if (!doesInstallationExist && !RefreshInstallations(customerID, forceRefresh, out error))
                {
                    // Ignore non-critical errors
                    _log.Warn(string.Format("{0} - Ignoring non-fatal error trying to refresh installations", methodName));
                }                
            }

            _log.Debug(string.Format("Leaving  {0}. Return value = {1}", methodName, success));

            return success;
        }

        /// <summary>
        /// Check that a hardware pass-or-fail bit is set in an entitlement XML file
        /// Validates the signature of the entitlement XML file
        /// Checks the entitlement is within Not Before / Not After range
        /// Check the installations XML file signature is valid
        /// </summary>
        /// <param name="customerID">A customer ID</param>
        /// <param name="entitlement">An output new entitlement object from the XML</param>
        /// <param name="installations">An output installations list object</param>
        /// <param name="error">An output error condition variable</param>
        /// <returns>A boolean value indicating if the sign documents were validated</returns>
        /// <preconditions>A customer ID and hardware signature is known</preconditions>
        public bool ValidateSignedDocuments(string customerID, out ISLSEntitlement entitlement, out List<ISLSSoftwareInstallation> installations, out Error error)
        {
            const string methodName = "ValidateSignedDocuments";

            _log.Debug(string.Format("Entering {0} for customerID {1}", methodName, customerID));

            bool success = false;
            error = null;
            entitlement = null;
            installations = null;

            // Validate entitlement file
            if (ValidateEntitlement(customerID, out entitlement, out error))
            {
                // Validate installations file
                if (ValidateInstallations(customerID, out installations, out error))
                {
                    // Update product usage counters via floating counter method
                    // (i.e. Fine so long there's at least one installation with same
                    // SoftwareSerialNumber, SoftwareID and Version as the demo)
                    int count;
                    // Each element is cast to SLSSoftware as the loop runs, because
                    // InstallationCount is set on that type.
                    foreach (SLSSoftware lic in entitlement.Software)
                    {
                        // The count restarts for each licence. An installation counts only when
                        // software ID, serial number and version all match exactly. For example,
                        // two installations with the same three values give that licence a count
                        // of 2.
                        count = 0;
                        foreach (var install in installations)
                        {
                            if (lic.SoftwareID == install.SoftwareID &&
                                lic.SoftwareSerialNumber == install.SoftwareSerialNumber &&
                                lic.SoftwareVersion == install.SoftwareVersion)
                            {
                                count++;
                            }
                        }
                        _log.Info(string.Format("{0} - SerialNo {1}: Calculated installation count = {2}", methodName, lic.SoftwareSerialNumber, count));
                        lic.InstallationCount = count;
                    }
                }
                else
                {
                    _log.Warn(string.Format("{0} - Non-Fatal Error: Failed to validate installations data", methodName, _path));
                }
                // A bad installations file does not make this method fail. Installations stay
                // null, the counts are not updated, and error holds the installations error.
                success = true;
            }
            else
            {
                _log.Error(string.Format("{0} - Fatal Error: Failed to validate entitlement data", methodName, _path));
            }

            _log.Debug(string.Format("Leaving  {0}. Return value = {1}", methodName, success));

            return success;
        }

        /// <summary>
        /// Registers missing hardware
        /// Refreshes the installations
        /// </summary>
        /// <param name="customerDescriptor">A customer descriptor object</param>
        /// <param name="softwareDescriptor">A software descriptor object.</param>
        /// <param name="entitlement">An input/output entitlement object</param>
        /// <param name="installations">An input/output installations object</param>
        /// <param name="error">An output error condition variable</param>
        /// <returns>A boolean value indicating if the hardware was registered or not</returns>
        /// <preconditions>A customer ID and hardware signature is known</preconditions>
        /// <cond>The software details exist in the entitlements file</cond>
        public bool RegisterMissingHardware(CustomerDescriptor customerDescriptor, 
                                            SoftwareDescriptor softwareDescriptor,
                                            ref ISLSEntitlement entitlement,
                                            ref List<ISLSSoftwareInstallation> installations, 
                                            out Error error)
        {
            const string methodName = "RegisterMissingHardware";

            _log.Debug(string.Format("Entering {0} for customerID {1}", methodName, customerDescriptor.CustomerIdentifier));

            var success = false;
            error = null;

            bool hasHardware = false;

            // Installations are null when validation of the installations file failed. That case
            // is treated as this machine not being registered.
            if (installations != null)
            {              
                foreach (var install in installations)
                {
                    if (_deviceDescriptor.HardwareSignature == install.HardwareSignature &&
                        MatchSoftwareDetails(softwareDescriptor.SerialNumber, softwareDescriptor.ProductIdentifier, softwareDescriptor.VersionNumber,
                            install.SoftwareSerialNumber, install.SoftwareID, install.SoftwareVersion))
                    {
                        hasHardware = true;
                        break;
                    }
                }
            }

            // However, registration will be accepted provided the serial number matches (and of course of the
            // Customer ID is correct). So to recap - it is possible to register a valid serial number with
            // invalid software details but it is not possible to register valid software details with the
            // wrong serial number.
            if (!hasHardware)
            {
                _log.Info(string.Format("{0} - Hardware signature not found in installations file", methodName));         

                // Find a matching license (but use the 'versionless' license if no matching license)
                List<ISLSSoftware> softwareList;
                // Registration is attempted only when a licence matches. Otherwise error 201 is
                // returned and success stays false.
                if (SelectMatchingLicences(entitlement, softwareDescriptor, out softwareList, out error))
                {
                    // Register hardware
                    if (_softwareRegistrar.RegisterInstallation(softwareList[0], out error))
                    {
                        _log.Info(string.Format("{0} - Registration successful so refreshing installations file...", methodName));

                        if (RefreshInstallations(customerDescriptor.CustomerIdentifier, true, out error))
                        {
                            // Reading the documents again replaces the caller's entitlement and
                            // installations through the ref parameters. The installation counts
                            // then include this machine's new registration.
                            success = ValidateSignedDocuments(customerDescriptor.CustomerIdentifier, out entitlement, out installations, out error);      
                        }
                    }                
                }
            }
            else
            {
                _log.Info(string.Format("{0} - Found matching hardware signature in installations file. No need to register.", methodName));
                success = true;
            }

            _log.Debug(string.Format("Leaving  {0}. Return value = {1}", methodName, success));

            return success;
        }

        /// <summary>
        /// Find matching license(s) of the software entitlement which match the inputted details
        /// </summary>
        /// <param name="entitlement">An entitlement object</param>
        /// <param name="software">A list of inputted software details</param>
        /// <param name="error">An output error condition variable</param>
        /// <returns>A list of software entitlement objects</returns>
        /// <remarks>Empty fields (i.e. "") are to be treated as a wildcard</remarks>
        public bool SelectMatchingLicences(ISLSEntitlement entitlement, SoftwareDescriptor softwareDescriptor, 
                out List<ISLSSoftware> softwareList, out Error error)
        {
            const string methodName = "SelectMatchingLicences";

            _log.Debug(string.Format("Entering {0}", methodName));

            var success = true;
            error = null;
            softwareList = new List<ISLSSoftware>();

            // So far so good, now look for a matching license.
            // To do this I loop through the generated software collection and the input software 
            // collection comparing properties. Anything that matches is added to the match 
            // collection. Note that unmatching is just done via simple aggregation logic.             
            var inputSerialNo = softwareDescriptor.SerialNumber;
            var inputSoftwareID = softwareDescriptor.ProductIdentifier;
            var inputVer = softwareDescriptor.VersionNumber;

            _log.Info(string.Format("{0} - Searching for licence with serialNo [{1}] SoftwareID [{2}] version [{3}]", methodName, inputSerialNo, inputSoftwareID, inputVer));

            foreach (var lic in entitlement.Software)
            {               
                // Every licence that matches is kept. With empty fields acting as wildcards,
                // several licences for the same product can be returned.
                if (MatchSoftwareDetails(inputSerialNo, inputSoftwareID, inputVer, lic.SoftwareSerialNumber, lic.SoftwareID, lic.SoftwareVersion))
                {
                    // Found a match on software identifier and (if supplied) version number, so save it
                    // This could be multiple licenses for the same product if versioning isn't applied
                    softwareList.Add(lic);

                    _log.Info(string.Format("{0} - Found matching licence: serialNo = {1}; softwareID = {2}; version = {3}", methodName, lic.SoftwareSerialNumber, lic.SoftwareID, lic.SoftwareVersion));
                }
            }

            // If there are no valid licenses found, exit with no software match error
            if (softwareList.Count == 0)
            {
                _log.Error(string.Format("{0} - No matching licences found", methodName));
                error = new Error();
                // Error codes used in this class: 201 no matching licence, 202 no licence file,
                // 203 no installations file, 204 invalid licence file, 205 invalid installations
                // file, 102 XML error, and 999 any other exception.
                error.Code = 201;
                error.Name = "No Valid Licences Error";
                error.Description = "No valid licences found";

                success = false;
            }

            _log.Debug(string.Format("Leaving  {0}. Return value = {1}", methodName, success));

            return success;
        }

        /// <summary>
        /// Find matching software installations which match the inputted details
        /// </summary>        
        /// <param name="customerID">A customer ID</param>
        /// <param name="softwareDescriptor">A software descriptor object</param>
        /// <param name="matchingInstallations">Output match</param>
        /// <param name="error">An output error condition variable</param>
        /// <returns>An boolean value indicating if the software installations were retrieved successfully</returns>
        public bool SelectMatchingInstallations(string customerID, SoftwareDescriptor softwareDescriptor, out List<ISLSSoftwareInstallation> matchingInstallations, out Error error)
        {
            const string methodName = "SelectMatchingInstallations";

            _log.Debug(string.Format("Entering {0} for customerID {1}", methodName, customerID));

            var success = false;
            error = null;
            matchingInstallations = new List<ISLSSoftwareInstallation>();

            // When no customer ID is given, it is looked up from a local entitlement that lists
            // the serial number.
            if(string.IsNullOrEmpty(customerID))
            {
                _log.Info(string.Format("{0} - No customerID specified. Trying to find it from serialNo {1}", methodName, softwareDescriptor.SerialNumber));
                // We need to derive it from the inputted serial number
                customerID = GetCustomerFromSerial(softwareDescriptor.SerialNumber);
            }

            // An empty ID here means no local entitlement lists the serial number, and it is
            // reported as a missing installations file, code 203.
            if (customerID == string.Empty)
            {
                _log.Error(string.Format("{0} - Fatal Error: No customerID.", methodName));
                error = new Error();
                error.Code = 203;
                error.Name = "No Installations File Error";
                error.Description = "The requested XML installations file could not be found";
            }
            else
            {
                // Get LIC installations file
                List<ISLSSoftwareInstallation> installations = null;
                if (ValidateInstallations(customerID, out installations, out error))
                {
                    success = true;

                    // Interrogate data             
                    var inputSerialNo = softwareDescriptor.SerialNumber;
                    var inputSoftwareID = softwareDescriptor.ProductIdentifier;
                    var inputVer = softwareDescriptor.VersionNumber;

                    _log.Info(string.Format("{0} - Searching for installations with serialNo [{1}] softwareID [{2}] version [{3}]", methodName, inputSerialNo, inputSoftwareID, inputVer));

                    // So far so good, now look for a matching install.                  
                    foreach (var install in installations)
                    {
                        // Matching follows the same wildcard rules as for licences, and
                        // installations on any hardware are included.
                        if (MatchSoftwareDetails(inputSerialNo, inputSoftwareID, inputVer, install.SoftwareSerialNumber, install.SoftwareID, install.SoftwareVersion))
                        {
                            // Found a match on software identifier and (if supplied) version number, so save it
                            // This could be multiple licenses for the same product if versioning isn't applied
                            matchingInstallations.Add(install);

                            _log.Info(string.Format("{0} - Found matching installation: serialNo = {1}; softwareID = {2}; version = {3}; hardware = {4}", 
                                    methodName, 
                                    install.SoftwareSerialNumber, 
                                    install.SoftwareID, 
                                    install.SoftwareVersion, 
                                    install.HardwareSignature));
                        }
                    }
                }
            }

            _log.Debug(string.Format("Leaving  {0}. Return value = {1}", methodName, success));

            return success;
        }

        /// <summary>
        /// Force a refresh of the entitlement file
        /// </summary>
        /// <param name="customerID">A customer ID</param>
        /// <param name="error">An output error condition variable</param>
        /// <returns>A boolean value indicating if it was possible to refresh the entitlement and installations</returns>
        /// <preconditions>A customer ID is known</preconditions>
        public bool ForceRefresh(string customerID, out Error error)
        {
            const string methodName = "ForceRefresh";

            _log.Debug(string.Format("Entering {0} for customerID {1}", methodName, customerID));

            var success = false;
            error = null;

            var entitlementFilePath = GetEntitlementPathForCustomer(customerID);
            if (File.Exists(entitlementFilePath))
            {
                // We have no serial number to pass to webservice so extract it from the entitlement file
                string serialNumber = string.Empty;

                // The web service session needs a serial number, so the first one in the
                // entitlement file is used. If the file lists none, an empty serial is sent.
                List<string> serialNumbers = _entitlementFactory.GetSerialNumbersFromEntitlement(entitlementFilePath);   
                if(serialNumbers.Count > 0)
                {
                    serialNumber = serialNumbers[0];
                    _log.Debug(string.Format("{0} - Using first serial number from entitlement file: {1}", methodName, serialNumber));
                }
                
                CustomerDescriptor customerDescriptor = new CustomerDescriptor();
                customerDescriptor.CustomerIdentifier = customerID;

                SoftwareDescriptor softwareDescriptor = new SoftwareDescriptor();
                softwareDescriptor.SerialNumber = serialNumber;

                // Both refresh calls run inside one registrar session. The installations are
                // refreshed only after the entitlement refresh succeeded.
                _softwareRegistrar.InitialiseSession(customerDescriptor, softwareDescriptor);
                if (RefreshEntitlement(customerID, true, out error))
                {
                    // Both refreshes are forced, so the local files are replaced whatever their
                    // dates.
                    success = RefreshInstallations(customerID, true, out error);
                }
                _softwareRegistrar.CloseSession();
            }
            else
            {
                _log.Error(string.Format("{0} - Fatal Error: No entitlement file found. Expected {1}", methodName, entitlementFilePath));
                error = new Error();
                error.Code = 202;
                error.Name = "No Licence File Error";
                error.Description = "The requested XML licence file could not be found";
            }

            _log.Debug(string.Format("Leaving  {0}. Return value = {1}", methodName, success));

            return success;
        }

        #endregion

        #region Entitlement Code

        /// <summary>
        /// Creates a new entitlement XML file
        /// </summary>
        /// <param name="customerDescriptor">A customer descriptor object. If customer ID is null, it will be updated if found</param>
        /// <param name="softwareDescriptor">A software descriptor object. If serial no. is null, it will be updated if found</param>
        /// <param name="error">An output error condition variable</param>
        /// <returns>A boolean value indicating if the entitlement file was created successfully</returns>
        /// <remarks>The entitlement XML file will come from a SLA web service. This function will not make a HTTP request 
        /// if the XML file already exists however.</remarks>
        public bool CreateEntitlement(CustomerDescriptor customerDescriptor, SoftwareDescriptor softwareDescriptor, out Error error)
        {
            const string methodName = "CreateEntitlement";

            _log.Debug(string.Format("Entering {0}", methodName));

            var success = false;
            error = null;

            // Despite its name, this flag being true means the web service must be called. It is
            // cleared when a local file already exists for the customer, or when a customer ID was
            // found from the serial number in a local entitlement.
            var hasValidFile = true;
            string path = string.Empty;
            string customerId = customerDescriptor.CustomerIdentifier;

            // Try to get a valid customer id from a serial number if present
            if (string.IsNullOrEmpty(customerId))
            {
                _log.Info(string.Format("{0} - No customerID specified. Trying to find it from serialNo {1}", methodName, softwareDescriptor.SerialNumber));

                string serialNumber = softwareDescriptor.SerialNumber;
                if (!string.IsNullOrEmpty(serialNumber))
                {
                    customerId = GetCustomerFromSerial(serialNumber);
                    // When no local entitlement lists the serial number, customerId stays empty
                    // and the flag stays true. The web service is then called and the customer ID
                    // is taken from the downloaded content.
                    if (customerId != string.Empty)
                    {
                        _log.Info(string.Format("{0} - Found matching customerID {1}", methodName, customerId));
                        customerDescriptor.CustomerIdentifier = customerId;
                        hasValidFile = false;
                    }
                }
            }
            else
            {
                // Check if an entitlement file already exists for the customer ID specified
                path = GetEntitlementPathForCustomer(customerId);
                if (File.Exists(path))
                {
                    _log.Info(string.Format("{0} - Entitlement file already exists ({1})", methodName, path));

                    // Yes it does. Done
                    hasValidFile = false;
                }
            }

            // Check for new entitlement file from web service only if it doesn't already exist
            if (hasValidFile)
            {
                _log.Info(string.Format("{0} - Entitlement file not found ({1}) so calling web service", methodName, path));
                     
                // No, it doesn't already exist locally so make a web service request
                string entitlementContent;
                if (_softwareRegistrar.GetEntitlement(out entitlementContent, out error))
                {
                    // Customer may not have been specified in which case, get it from the entitlement file
                    if (string.IsNullOrEmpty(customerId))
                    {
                        customerId = _entitlementFactory.GetCustomerIDFromEntitlement(entitlementContent);
                        customerDescriptor.CustomerIdentifier = customerId;
                        _log.Info(string.Format("{0} - No customerID specified. Saving ID from entitlement ({1})", methodName, customerId));
                    }

                    // Path may not have been queried yet
                    if (path == string.Empty)
                    {
                        path = GetEntitlementPathForCustomer(customerId);
                    }

                    // Save the file.
                    SaveFile(path, entitlementContent);
                    
                    success = true;
                }
            }

            // This returns true only when a file was downloaded and saved. If the file already
            // existed locally, it returns false with a null error.
            _log.Debug(string.Format("Leaving  {0}. Return value (was file created) = {1}", methodName, success));

            return success;
        }

        /// <summary>
        /// Validates an entitlement XML file
        /// (e.g. check the hardware hasn't changed. Check the entitlement is valid - i.e. date and signing)
        /// </summary>
        /// <param name="customerID">A customer ID</param>
        /// <param name="entitlement">An output entitlement object</param>
        /// <param name="error">An output error condition variable</param>
        /// <returns>A boolean value indicating if the entitlement XML file is valid or not</returns>
        /// <preconditions>A customer ID and hardware signature is known</preconditions>
        public bool ValidateEntitlement(string customerID, out ISLSEntitlement entitlement, out Error error)
        {
            const string methodName = "ValidateEntitlement";

            _log.Debug(string.Format("Entering {0} for customerID {1}", methodName, customerID));

            var isValid = false;
            error = null;
            entitlement = null;

            // Validate Entitlement file
            var entitlementPath = GetEntitlementPathForCustomer(customerID); 
            isValid = ValidateEntitlementFile(entitlementPath, out entitlement, out error);

            _log.Debug(string.Format("Leaving  {0}. Return value = {1}", methodName, isValid));

            return isValid;
        }

        #endregion

        #region Installations Code

        /// <summary>
        /// Check that the installations file exists and
        /// validates the signature of the installations XML file       
        /// </summary>
        /// <param name="customerID">A customer ID</param>
        /// <param name="installations">An output installations list from the XML</param>
        /// <param name="error">An output error condition variable</param>
        /// <returns>A boolean value indicating if the installations XML file is valid or not</returns>
        /// <preconditions>A customer ID and hardware signature is known</preconditions>
        public bool ValidateInstallations(string customerID, out List<ISLSSoftwareInstallation> installations, out Error error)
        {
            const string methodName = "ValidateInstallations";

            _log.Debug(string.Format("Entering {0} for customerID {1}", methodName, customerID));

            var success = false;
            error = null;
            installations = null;

            // First look for the installations file
            var installationsPath = GetInstallationsPathForCustomer(customerID);
            if (File.Exists(installationsPath))
            {
                // Next validate the installations file
                if (IsInstallationValid(installationsPath))
                {
                    // Read the installations from the file
                    var installationsXml = _documentFactory.ToXmlDocument(installationsPath);
                    var installationsFactory = new InstallationsFactory();
                    installations = installationsFactory.ToInstallations(installationsXml);
                    success = true;

                    _log.Info(string.Format("{0} - Installations file is valid", methodName));
                }
                else
                {
                    _log.Error(string.Format("{0} - Installations file is invalid ({1})", methodName, installationsPath));
                    error = new Error();
                    error.Code = 205;
                    error.Name = "Invalid Installations File Error";
                    error.Description = "The installations file is invalid";
                }
            }
            else
            {
                _log.Error(string.Format("{0} - Installations file not found ({1})", methodName, installationsPath));
                error = new Error();
                error.Code = 203;
                error.Name = "No Installations File Error";
                error.Description = "The requested XML installations file could not be found";
            }

            _log.Debug(string.Format("Leaving  {0}. Return value = {1}", methodName, success));

            return success;
        }

        #endregion

        #region Support Code

        /// <summary>
        /// Create a support request file with the hardware signature embedded
        /// </summary>
        /// <param name="fullTargetFileName">An output file name</param>
        /// <param name="error">An output error condition variable</param>
        /// <returns>A boolean value indicating if entitlement request file was creatd successfully</returns>
        public bool CreateEntitlementRequest(string fullTargetFileName, CustomerDescriptor customerDescriptor, SoftwareDescriptor softwareDescriptor, out Error error)
        {
            const string methodName = "CreateEntitlementRequest";

            _log.Debug(string.Format("Entering {0}", methodName));

            var success = false;
            error = null;

            try
            {
                // A null error means the request document was built. Exceptions while building or
                // saving are mapped to code 102 for XML problems and 999 for anything else.
                var supportRequestXml = _entitlementRequestFactory.BuildEntitlementRequest(customerDescriptor, softwareDescriptor, _deviceDescriptor, out error);
                if (error == null)
                {
                    _log.Info(string.Format("{0} - Saving request to {1}", methodName, fullTargetFileName));
                    supportRequestXml.Save(fullTargetFileName);
                    success = true;
                }
            }
            catch (XmlException ex)
            {
                _log.Error(string.Format("{0} - Exception:", methodName), ex);
                error = new Error();
                error.Code = 102;
                error.Name = "XML Error";
                error.Description = "Can't create valid XML for entitlement request file: " + ex.Message;
            }
            catch (Exception ex)
            {
                _log.Error(string.Format("{0} - Exception:", methodName), ex);
                error = new Error();
                error.Code = 999;
                error.Name = ex.Message;
                error.Description = "Error trying to save new entitlement request file: " + ex.Message;
            }

            _log.Debug(string.Format("Leaving  {0}. Return value = {1}", methodName, success));

            return success;
        }

        /// <summary>
        /// Import an LIC document into the respository, creating a local XML version if not already done so
        /// </summary>
        /// <param name="fullSourceFileName">A full source file</param>
        /// <param name="error">An output error condition variable</param>
        /// <returns>A boolean value indicating if something changed</returns>
        public bool ImportEntitlement(string fullSourceFileName, out Error error)
        {
            const string methodName = "ImportEntitlement";

            _log.Debug(string.Format("Entering {0}", methodName));
            _log.Info(string.Format("{0} - Importing {1}", methodName, fullSourceFileName));

            var success = false;
            error = null;

            ISLSEntitlement validEntitlement = null;

            // Validate the entitlement
            if (ValidateEntitlementFile(fullSourceFileName, out validEntitlement, out error))
            {
                string customerId = validEntitlement.CustomerIdentifier;
                string fileName = GetEntitlementPathForCustomer(customerId);

                try
                {
                    _log.Info(string.Format("{0} - Copying file to repository as {1}", methodName, fileName));

                    // Overwrite the existing file in the repository if it already exists
                    File.Copy(fullSourceFileName, fileName, true);

                    success = true;
                }
                catch (Exception ex)
                {
                    _log.Error(string.Format("{0} - Exception:", methodName), ex);
                    error = new Error();
                    error.Code = 999;
                    error.Name = ex.Message;
                    error.Description = "Failed to copy entitlement file to respository: " + ex.Message;
                }
            }
            else
            {
                _log.Error(string.Format("{0} - Validation failed for {1}:", methodName, fullSourceFileName));
            }

            _log.Debug(string.Format("Leaving  {0}. Return value = {1}", methodName, success));

            return success;
        }

        #endregion

        #region Private Code

        /// <summary>
        /// Creates the entitlement if needed and refreshes it otherwise
        /// </summary>
        /// <param name="customerDescriptor">A customer descriptor object</param>
        /// <param name="softwareDescriptor">A software descriptor object</param>
        /// <param name="error">An output error condition variable</param>
        /// <returns>A boolean value indicating if the entitlement could be created or refreshed</returns>
        /// <preconditions>A customer ID is known and the device hardware signature is known</preconditions>
        /// <cond>The software serial number exists within the customer's entitlement ( as a new installation
        /// can only be registered against an existing entitlement )</cond> 
        private bool CreateOrRefreshEntitlement(CustomerDescriptor customerDescriptor, SoftwareDescriptor softwareDescriptor, out Error error)
        {
            const string methodName = "CreateOrRefreshEntitlement";

            _log.Debug(string.Format("Entering {0}", methodName));

            var success = false;
            error = null;

            // Create XML entitlement file if neccessary
            var doesEntitlementExist = CreateEntitlement(customerDescriptor, softwareDescriptor, out error);

            // Refresh entitlements file if neccessary
            if(error == null)
            {
                success = true;
                // Same pattern as for installations: a freshly downloaded entitlement is not
                // refreshed again, and a refresh failure still returns true with the error filled
                // in.
                if (!doesEntitlementExist && !RefreshEntitlement(customerDescriptor.CustomerIdentifier, false, out error))
                {
                    // Ignore non-critical errors
                    _log.Warn(string.Format("{0} - Ignoring non-fatal error trying to refresh entitlement", methodName));
                }                
            }

            _log.Debug(string.Format("Leaving  {0}. Return value = {1}", methodName, success));

            return success;
        }

        /// <summary>
        /// Refreshes the local entitlement file
        /// </summary>
        /// <param name="customerID">A customer ID</param>
        /// <param name="error">An output error condition variable</param>
        /// <returns>A boolean value indicating if a new entitlements file was retrieved or not</returns>
        /// <preconditions>A customer ID is known</preconditions>
        private bool RefreshEntitlement(string customerID, bool forceRefresh, out Error error)
        {
            const string methodName = "RefreshEntitlement";

            _log.Debug(string.Format("Entering {0} for customerID {1}. ForceRefresh = {2}", methodName, customerID, forceRefresh));

            var success = true;
            error = null;

            var entitlementPath = GetEntitlementPathForCustomer(customerID);
            if (File.Exists(entitlementPath))
            {                
                // Check to see if the XML isn't yet invalid                
                if (!forceRefresh)
                {
                    var entitlementXml = _documentFactory.ToXmlDocument(entitlementPath);
                    if (entitlementXml == null)
                    {
                        _log.Warn(string.Format("{0} - Failed to get valid entitlement from XML file so we need to refresh", methodName));
                        forceRefresh = true;
                    }
                    else
                    {
                        var entitlementSummary = _entitlementFactory.ToEntitlementSummary(entitlementXml);

                        // Make a determination whether a WS refresh is needed
                        forceRefresh = DoesEntitlementNeedRefresh(entitlementSummary, entitlementPath);
                    }
                }

                if (forceRefresh)
                {
                    _log.Info(string.Format("{0} - Calling web service for latest version of entitlement file", methodName));

                    // Call web service
                    string entitlementContent;
                    // The assignment inside the condition is intended: success carries the result
                    // of the web service call, and the file is saved only when that call succeeds.
                    if(success = _softwareRegistrar.GetEntitlement(out entitlementContent, out error))
                    {
                        SaveFile(entitlementPath, entitlementContent);
                    }
                }
                else
                {
                    _log.Info(string.Format("{0} - Refresh not required", methodName));
                }
            }
            else
            {
                _log.Error(string.Format("{0} - Entitlement file doesn't exist ({1})", methodName, entitlementPath));
                // Refreshing never creates a missing file. The file must already exist, normally
                // created by CreateEntitlement.
                error = new Error();
                error.Code = 202;
                error.Name = "No Licence File Error";
                error.Description = "The requested XML licence file could not be found";

                // Early getaway: Either code logic has failed or the file has been deleted. Not good either way!
                success = false;
            }

            _log.Debug(string.Format("Leaving  {0}. Return value = {1}", methodName, success));

            return success;
        }

        /// <summary>
        /// Responsible for refreshing installations
        /// </summary>
        /// <param name="customerID">A customer ID</param>
        /// <param name="error">An output error condition variable</param>
        /// <returns>A boolean value indicating if the installations file is present and, where needed, was refreshed</returns>
        private bool RefreshInstallations(string customerID, bool forceRefresh, out Error error)
        {
            const string methodName = "RefreshInstallations";

            _log.Debug(string.Format("Entering {0} for customerID {1}. ForceRefresh = {2}", methodName, customerID, forceRefresh));

            bool success = true;
            error = null;

            var installationsPath = GetInstallationsPathForCustomer(customerID);
            if (File.Exists(installationsPath))
            {
                // Check to see if the XML isn't yet invalid                
                if (!forceRefresh)
                {
                    var installationsDocument = _documentFactory.ToXmlDocument(installationsPath);
                    if (installationsDocument == null)
                    {
                        _log.Warn(string.Format("{0} - Failed to get valid installations data from XML file so we need to refresh", methodName));
                        forceRefresh = true;
                    }
                    else if(!IsInstallationValid(installationsPath))
                    {
                        // Note that at this point the installations file will be known to be out of date and so 
                        // we may need to refresh it
                        forceRefresh = true;
                    }
                }

                if (forceRefresh)
                {
                    _log.Info(string.Format("{0} - Calling web service for latest version of installations file", methodName));

                    // Call web service
                    string installationsContent;
                    // As for the entitlement, success reflects the web service call, and the file
                    // is saved only on success.
                    if (success = _softwareRegistrar.GetInstallations(out installationsContent, out error))
                    {                       
                        SaveFile(installationsPath, installationsContent);
                    }
                }
                else
                {
                    _log.Info(string.Format("{0} - Refresh not required", methodName));
                }
            }
            else
            {
                _log.Error(string.Format("{0} - Installations file doesn't exist ({1})", methodName, installationsPath));
                // As with the entitlement, a missing installations file is not downloaded here.
                // CreateInstallations is the step that creates it.
                error = new Error();
                error.Code = 203;
                error.Name = "No Installations File Error";
                error.Description = "The requested XML installations file could not be found";

                // Early getaway: Either code logic has failed or the file has been deleted. Not good either way!
                success = false;
            }

            _log.Debug(string.Format("Leaving  {0}. Return value = {1}", methodName, success));

            return success;
        }

        /// <summary>
        /// Creates a new installations file if one doesn't already exist for the customer
        /// </summary>
        /// <param name="customerID">A customer ID</param>
        /// <param name="error">An output error condition variable</param>
        /// <returns>A boolean value indicating if the installations file was created or not</returns>
        /// <remarks>The installations file will come from a SLA web service</remarks>
        /// <preconditions>The hardware signature is known</preconditions>
        private bool CreateInstallations(string customerID, out Error error)
        {
            const string methodName = "CreateInstallations";

            _log.Debug(string.Format("Entering {0} for customerID {1}", methodName, customerID));

            var success = false;
            error = null;

            // Make most fundamental check first that it doesn't already exist locally
            var path = GetInstallationsPathForCustomer(customerID);
            if (!File.Exists(path))
            {
                _log.Info(string.Format("{0} - Installations file not found ({1}) so calling web service", methodName, path));

                string installationsContent;
                // On failure, the web service error is passed back and no file is written.
                if (_softwareRegistrar.GetInstallations(out installationsContent, out error))
                {
                    SaveFile(path, installationsContent);
                    success = true;
                }               
            }
            else
            {
                _log.Info(string.Format("{0} - Installations file already exists ({1})", methodName, path));
            }

            _log.Debug(string.Format("Leaving  {0}. Return value (was file created) = {1}", methodName, success));

            return success;
        }

        /// <summary>
        /// Validates an entitlement XML file
        /// (e.g. check the hardware hasn't changed. Check the entitlement is valid - i.e. date and signing)
        /// </summary>
        /// <param name="entitlementPath">A full file path to check</param>
        /// <param name="entitlement">An output entitlement object</param>
        /// <param name="error">An output error condition variable</param>
        /// <returns>A boolean value indicating if the entitlement XML file is valid or not</returns>
        /// <preconditions>A customer ID and hardware signature is known</preconditions>
        private bool ValidateEntitlementFile(string entitlementPath, out ISLSEntitlement entitlement, out Error error)
        {
            const string methodName = "ValidateEntitlementFile";

            _log.Debug(string.Format("Entering {0} for {1}", methodName, entitlementPath));

            var isValid = false;
            error = null;

            entitlement = null;

            // Check the entitlement file exists
            if (File.Exists(entitlementPath))
            {
                var entitlementXml = _documentFactory.ToXmlDocument(entitlementPath);
                if (entitlementXml != null)
                {
                    entitlement = _entitlementFactory.ToEntitlement(entitlementXml);
                    if(entitlement != null)
                    {
                        // The validity check receives the entitlement as SLSEntitlement.
                        if(IsEntitlementValid(entitlement as SLSEntitlement, entitlementPath))                  
                        {
                            isValid = true;
                        }
                    }
                }

                if(isValid == true)
                {
                    _log.Info(string.Format("{0} - Entitlement file is valid", methodName));
                }
                else
                {
                    _log.Error(string.Format("{0} - Entitlement file is invalid ({1})", methodName, entitlementPath));
                    error = new Error();
                    error.Code = 204;
                    // Code 204 covers every failure after the file is found: unreadable XML, a
                    // document that cannot be turned into an entitlement, a bad signature, or a
                    // hardware mismatch.
                    error.Name = "Invalid Entitlement File Error";
                    error.Description = "The licence file is invalid";
                }               
            }
            else
            {
                _log.Error(string.Format("{0} - Entitlement file not found ({1})", methodName, entitlementPath));
                error = new Error();
                error.Code = 202;
                error.Name = "No Licence File Error";
                error.Description = "The requested XML licence file could not be found";
            }

            _log.Debug(string.Format("Leaving  {0}. Return value = {1}", methodName, isValid));

            return isValid;
        }

        /// <summary>
        /// Determines whether the entitlement file needs to be refreshed
        /// </summary>
        /// <param name="entitlement">An entitlement</param>
        /// <param name="entitlementFile">A file name where the entitlement was sourced from</param>
        /// <returns>A boolean value indicating if the entitlement file needs refreshing</returns>
        /// <preconditions>An entitlement is known</preconditions>
        private bool DoesEntitlementNeedRefresh(SLSEntitlement entitlement, string entitlementFile)
        {
            const string methodName = "DoesEntitlementNeedRefresh";

            _log.Debug(string.Format("Entering {0}", methodName));

            var doesNeedRefresh = false;    

            // Note that for each 'if' bool is ordered by likelyhood of occurrence to optimise performance so don't try and
            // 'optimise' code order by your own logic

            // Is the entitlement file even valid anymore?
            if (!IsEntitlementValid(entitlement, entitlementFile))
            {
                doesNeedRefresh = true;
                _log.Info(string.Format("{0} - Entitlement refresh required: Entitlement is invalid", methodName));
            }

            // Has the document expiry date gone past?
            else if (!_documentValidator.IsEntitlementDateRangeValid(entitlement))
            {
                doesNeedRefresh = true;
                _log.Info(string.Format("{0} - Entitlement refresh required: Passed document expiry date", methodName));
            }

            // Is the entitlement getting towards the end of its validity?
            else if (_documentValidator.IsEntitlementDateRangeExpiring(entitlement))
            {
                doesNeedRefresh = true;
                _log.Info(string.Format("{0} - Entitlement refresh required: Document expiry date approaching", methodName));
            }

            // Is the current date+time between the "NotValidBefore" and "NotValidAfter" elements?
            // It not, check if the system clock has been wound backwards to try to fool this validation... 
            else if (_documentValidator.IsSystemDateInvalid(entitlement))
            {
                doesNeedRefresh = true;
                _log.Info(string.Format("{0} - Entitlement refresh required: Possible clock tampering", methodName));
            }

            _log.Debug(string.Format("Leaving  {0}. Return value = {1}", methodName, doesNeedRefresh));

            return doesNeedRefresh;
        }

        /// <summary>
        /// Checks to see if a supplied file contains a valid entitlement
        /// </summary>
        /// <param name="entitlement">An entitlement</param>
        /// <param name="entitlementFile">A file name where the entitlement was sourced from</param>
        /// <returns>A boolean value indicating if the entitlement is still valid</returns>
        /// <preconditions>An entitlement is known</preconditions>
        private bool IsEntitlementValid(SLSEntitlement entitlement, string entitlementFile)
        {
            const string methodName = "IsEntitlementValid";

            _log.Debug(string.Format("Entering {0}", methodName));

            bool isValid = true;

            // The signature is checked on the file read again from disk, not on the parsed object,
            // so it covers the document exactly as stored.
            var entitlementXml = _documentFactory.ToXmlDocument(entitlementFile);
            if (!_documentValidator.IsDocumentSignatureValid(entitlementXml))
            {
                isValid = false;
                _log.Info(string.Format("{0} - Entitlement invalid: Document signature is invalid", methodName));
            }
            else if (!_documentValidator.IsEntitlementHardwareSignatureValid(entitlement))
            {
                isValid = false;
                _log.Info(string.Format("{0} - Entitlement invalid: Hardware signature doesn't match this machine", methodName));
            }

            _log.Debug(string.Format("Leaving  {0}. Return value = {1}", methodName, isValid));

            return isValid;
        }

        /// <summary>
        /// Check if matching software details
        /// </summary>
        /// <param name="inputSerialNo">An input serial number</param>
        /// <param name="inputSoftwareID">An input software ID</param>
        /// <param name="inputVer">An input version number</param>
        /// <param name="targetSerialNo">A target serial number</param>
        /// <param name="targetSoftwareID">A target software ID</param> 
        /// <param name="targetVer">A target version number</param>  
        /// <remarks>Empty fields (i.e. "") are to be treated as a wildcard</remarks>
        private bool MatchSoftwareDetails(string inputSerialNo, string inputSoftwareID, string inputVer, string targetSerialNo, string targetSoftwareID, string targetVer)
        {
            // An empty input field acts as a wildcard. The version is compared only when a
            // software ID is supplied. For example, input ("", "P1", "") matches every target with
            // software ID "P1", whatever its serial or version. Input ("", "", "2") matches
            // everything, because the version on its own is ignored.
            var isMatched = true;

            if (!string.IsNullOrEmpty(inputSerialNo))
            {
                isMatched = (inputSerialNo == targetSerialNo);
            }

            if (!string.IsNullOrEmpty(inputSoftwareID))
            {
                // Every comparison is skipped once isMatched is false, so a serial mismatch cannot
                // be undone by a later field that matches.
                if(isMatched)
                {
                    isMatched = (inputSoftwareID == targetSoftwareID);

                    if (!string.IsNullOrEmpty(inputVer))
                    {
                        if (isMatched)
                        {
                            isMatched = (inputVer == targetVer);
                        }
                    }
                }
            }

            return isMatched;
        }

        private void CreateRepositoryFolder()
        {
            const string methodName = "CreateRepositoryFolder";

            if (!Directory.Exists(_path))
            {
                _log.Info(string.Format("{0} - Creating new folder: {1}", methodName, _path));
                Directory.CreateDirectory(_path);
            }
        }

        private string GetEntitlementFolderPath()
        {
            return Path.Combine(_path, ENTITLEMENT_DIR_EXTENSION);
        }

        private void CreateEntitlementFolder()
        {
            const string methodName = "CreateEntitlementFolder";

            var path = GetEntitlementFolderPath();
            if (!Directory.Exists(path))
            {
                _log.Info(string.Format("{0} - Creating new folder: {1}", methodName, path));
                Directory.CreateDirectory(path);
            }
        }

        private string GetInstallationFolderPath()
        {
            return Path.Combine(_path, INSTALLATION_DIR_EXTENSION);
        }

        private void CreateInstallationFolder()
        {
            const string methodName = "CreateInstallationFolder";

            var path = GetInstallationFolderPath();
            if (!Directory.Exists(path))
            {
                _log.Info(string.Format("{0} - Creating new folder: {1}", methodName, path));
                Directory.CreateDirectory(path);
            }
        }

        private IEnumerable<string> GetEntitlementPaths()
        {
            IEnumerable<string> fileSystemEntries = null;

            try
            {
                // Any failure listing the folder returns null instead of throwing.
                var path = Path.Combine(_path, ENTITLEMENT_DIR_EXTENSION);
                fileSystemEntries = GetFileSystemEntries(path);
            }
            catch(Exception)
            {
                fileSystemEntries = null;
            }

            return fileSystemEntries;
        }

        private IEnumerable<string> GetFileSystemEntries(string path)
        {
            List<string> nodes = new List<string>();

            // Only files matching "*.xml" are searched, in the order Directory.GetFiles returns
            // them.
            var entries = Directory.GetFiles(path, FILE_SEARCHPATTERN);
            foreach (string entry in entries)
            {
                nodes.Add(entry);
            }

            return nodes;
        }

        private string GetEntitlementPathForCustomer(string customerID)
        {
            var path = string.Empty;

            // An empty or null customer ID gives an empty path. File.Exists returns false for it,
            // so callers report the file as missing rather than throwing.
            if (!string.IsNullOrEmpty(customerID))
            {
                // Both folders use the same file name. For example, source ID "S1" and customer
                // "42" give "S1_42.xml" under both "licences" and "installations".
                var fileName = _sourceID + "_" + customerID + FILE_EXTENSION;
                path = Path.Combine(GetEntitlementFolderPath(), fileName);
            }

            return path;
        }

        private string GetInstallationsPathForCustomer(string customerID)
        {
            var path = string.Empty;

            if (!string.IsNullOrEmpty(customerID))
            {
                var fileName = _sourceID + "_" + customerID + FILE_EXTENSION;
                path = Path.Combine(GetInstallationFolderPath(), fileName);
            }

            return path;
        }

        /// <summary>
        /// Brute-force technique to find a customer ID from a serial number so long as the entitlement exists locally
        /// </summary>
        /// <param name="serialNo">A serial number</param>
        private string GetCustomerFromSerial(string serialNo)
        {
            const string methodName = "SaveFile";

            var customerID = string.Empty;

            bool found = false;

            _log.Info(string.Format("{0} - Searching local entitlement files for serial number {1}", methodName, serialNo));

            // Get a list of entitlement paths currently downloaded
            foreach (var path in GetEntitlementPaths())
            {
                var serialNumbers = _entitlementFactory.GetSerialNumbersFromEntitlement(path);
                foreach (var sn in serialNumbers)
                {
                    if(sn == serialNo)
                    {
                        // Found one
                        customerID = _entitlementFactory.GetCustomerIDFromEntitlementFile(path);
                        // A file that lists the serial number but yields no customer ID does not
                        // stop the search, so a later file can still supply the ID.
                        if (!string.IsNullOrEmpty(customerID))
                        {
                            found = true;
                            break; // foreach
                        }
                    }
                }

                // The first file that both lists the serial number and yields a customer ID wins.
                if(found)
                {
                    _log.Info(string.Format("{0} - CustomerID {1} matches serialNo {2}", methodName, customerID, serialNo));
                    break; // foreach
                }
            }

            return customerID;
        }

        /// <summary>
        /// Saves content out as a file
        /// </summary>
        /// <param name="content">The file content</param>
        /// <param name="path">The full path</param>
        private bool SaveFile(string path, string content)
        {
            const string methodName = "SaveFile";

            var success = false;

            try
            {
                _log.Info(string.Format("{0} - Saving to {1}", methodName, path));
                // The content is parsed as XML before it is written, so content that cannot be
                // parsed never reaches disk and any existing file is left as it was. The shown
                // callers ignore the return value.
                var xml = _documentFactory.ToXmlDocumentFromString(content);
                xml.Save(path);
                success = true;
            }
            catch (Exception ex)
            {                
                // It's fine to swallow the error as we no longer depend 
                // on the file downloads being successful
                _log.Error(string.Format("{0} - Save failed. Exception:", methodName), ex);
                success = false;
            }

            return success;
        }

        /// <summary>
        /// Check whether installations file is valid
        /// For this we check the document signature
        /// </summary>
        /// <param name="installationsPath">Path to installations file to check </param>
        /// <returns>True is file is valid</returns>
        private bool IsInstallationValid(string installationsPath)
        {
            var isValid = true;
            var installationsXml = _documentFactory.ToXmlDocument(installationsPath);
            // Only the signature is checked here. There is no date or hardware check for
            // installations.
            if (!_documentValidator.IsDocumentSignatureValid(installationsXml))
            {
                isValid = false;
            }
            return isValid;
        }

        #endregion
    }
}
