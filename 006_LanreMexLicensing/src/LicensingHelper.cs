/*
 * Checks a customer's licence with the subscription licensing service and turns the reply into a
 * CustomerEntitlement. CheckLicence rejects missing credentials or a missing service.
 * FetchCustomerEntitlement then builds customer and software descriptors, calls the service
 * through GetEntitlementForCustomerWithRetry, and maps a success or warning reply through
 * CreateCustomerEntitlement, CreateSoftwareEntitlement and CreateModuleEntitlements, keeping only
 * software whose id matches the product constant. Back in CheckLicence, the result is rejected if
 * it is null, has no matching software, or carries an issued-date or all-expired message. The
 * service object is static, so every instance shares the one obtained when the type is first used.
 */
using LanreMex.Interfaces;
using QuaviTia.CYDEVIA.SLS.Core;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Threading;

namespace LanreMex.Licensing
{
    public class LicensingHelper
    {
        static readonly Logger _logger = Logger.CreateLogger(typeof(LicensingHelper));

        // Retry the SLS operation one more time
        const int SLS_RETRY_COUNT = 1;

        // The days remaining at which to start warning the user about their licence expiring.
        const int SALPWARNING_START = 30;
        
        /// <summary>
        /// Product software id; CreateCustomerEntitlement filters on it ignoring case, while
        /// CreateSoftwareEntitlement requires an exact match.
        /// </summary>
        const string QUAVITIA_MMD_MTDBRIDGE_UTILITY = "QuaviTia.MMD.MTDBridgeUtility";

        // Use the subscription licensing service set up in this application
        static readonly ISubscriptionLicensingService _service = SubscriptionLicensingServiceManager.Instance; 
        
        /// <summary>
        /// Credentials supplied to the constructor; they may be null, which CheckLicence reports as
        /// not licensed rather than failing at construction.
        /// </summary>
        LicenceCredentials _licenceCredentials;
        
        /// <summary>
        /// Initialises a new instance of SLS Licence Checker.
        /// </summary>
        public LicensingHelper(LicenceCredentials credentials)
        {
            // Only the reference is kept, so CheckLicence checks whatever the credentials object
            // holds at the time it runs.
            _licenceCredentials = credentials;
        }

        /// <summary>
        /// Checks if licensing available and that the licensing credentials are correct.
        /// </summary>
        public CustomerEntitlement CheckLicence()
        {
            _logger.Debug("Entering CheckLicence");

            // Both fields must be non-empty, and this is checked before any service call, so
            // incomplete credentials never reach the service.
            if (_licenceCredentials == null || 
                string.IsNullOrEmpty(this._licenceCredentials.AccountNumber) ||
                string.IsNullOrEmpty(this._licenceCredentials.SerialNumber))
            {
                _logger.Warn("CheckLicence{0} - Either customer identifier or software serial is null, LicencingException throw");
                throw new ApplicationNotLicensedException("Your Sage MTD Submissions Module is not yet licensed.");
            }

            // _service is read once from SubscriptionLicensingServiceManager when the type
            // initialises; if that returned null, every call ends here.
            if (_service == null)
            {
                _logger.Debug("Leaving CheckLicence - Subscription Licence Service not available.");
                throw new LicensingException("Your licensing client is not correctly configured to access the licensing service.");
            }

            // Get the entitlement for the customer - Uses SLS-SDK
            CustomerEntitlement customerEntitlement = this.FetchCustomerEntitlement(_licenceCredentials);           

            // FetchCustomerEntitlement throws on an Error reply and builds an object for Success
            // or Warning, so null here means the reply had some other state.
            if (customerEntitlement == null)
            {
                string errorMessage = "There was a problem fetching the licence for this customer.";
                _logger.Warn("CheckLicence - " + errorMessage);
                throw new LicensingException(errorMessage);
            }

            // Check that the serial number belongs to the correct product.           
            if (customerEntitlement.SoftwareEntitlements == null || 
                customerEntitlement.SoftwareEntitlements.Count == 0)
            {
                // An empty list means no software in the reply carried the product id, so the
                // serial belongs to something else.
                string errorMessage = "The serial number is for a different product.";

                _logger.Warn("CheckLicence - " + errorMessage);

                throw new LicensingException(errorMessage);
            }

            string errorMsg = string.Empty;

            // The issued-date check runs before the all-expired check, so when both apply the
            // issued-date message is the one thrown.
            errorMsg = customerEntitlement.GetIssuedDateErrorMessage();
            if (!string.IsNullOrEmpty(errorMsg))
            {
                _logger.Error("CheckLicence - " + errorMsg);
                throw new LicensingException(errorMsg);
            }

            errorMsg = customerEntitlement.GetAllLicencesExpiredMessage();
            if (!string.IsNullOrEmpty(errorMsg))
            {
                _logger.Error("CheckLicence - " + errorMsg);
                throw new LicensingException(errorMsg);
            }

            _logger.Debug("Leaving CheckLicence");

            // Reaching here means the credentials, the product match and both date checks all
            // passed.
            return customerEntitlement;
        }
        
        /// <summary>
        /// Fetches the entitlement for the specified customer.
        /// </summary>
        private CustomerEntitlement FetchCustomerEntitlement(LicenceCredentials credentials)
        {
            _logger.Debug("Entering FetchCustomerEntitlement");
            CustomerEntitlement customerEntitlement = null;
            string errorMsg = null;

            // The account number becomes the customer identifier and the serial number becomes the
            // software serial for the service lookup.
            CustomerDescriptor customerDescriptor = new CustomerDescriptor()
            {
                CustomerIdentifier = credentials.AccountNumber
            };

            SoftwareDescriptor softwareDescriptor = new SoftwareDescriptor()
            {
                SerialNumber = credentials.SerialNumber
            };

            // With SLS_RETRY_COUNT of 1, this makes at most two service calls.
            ISLSEntitlementResponse slsResponse = GetEntitlementForCustomerWithRetry(customerDescriptor, softwareDescriptor, SLS_RETRY_COUNT);

            _logger.Debug("FetchCustomerEntitlement - GetEntitlementForCustomerWithRetry response = " + slsResponse.State.ToString());

            // Only three states are handled; any other state leaves customerEntitlement null for
            // CheckLicence to reject.
            switch (slsResponse.State)
            {
                case SLSResponseState.Success:
                // A warning reply is mapped exactly like a success.
                case SLSResponseState.Warning:
                    // CreateCustomerEntitlement sets FetchSuccessful to true, so the error check
                    // below runs for every success or warning reply, and any error listed in the
                    // reply, even alongside a warning, becomes an exception.
                    customerEntitlement = CreateCustomerEntitlement(slsResponse.Entitlement, credentials.SerialNumber);

                    // Log any errors that there are in the response.
                    if (customerEntitlement.FetchSuccessful)
                    {
                        errorMsg = GetResponseErrors(slsResponse);
                        if (!string.IsNullOrEmpty(errorMsg))
                        {
                            throw new LicensingException("There was a problem validating the licence. Please check the log files for details.");
                        }
                    }
                    break;
                // Reached only after the retry also failed; GetResponseErrors logs the reply's
                // errors, and the caller sees only a generic message.
                case SLSResponseState.Error:
                    _logger.Warn("FetchCustomerEntitlement - fetch of licence entitlement failed.");
                    errorMsg = this.GetResponseErrors(slsResponse);
                    _logger.Error("FetchCustomerEntitlement - There was a problem validating the licence.");
                    throw new LicensingException("There was a problem validating the licence. Please check the log files for details.");
            }

            _logger.Debug("Leaving FetchCustomerEntitlement");

            return customerEntitlement;
        }

        /// <summary>
        /// Gets any errors from the response
        /// </summary>
        /// <param name="response"></param>
        /// <returns></returns>
        private string GetResponseErrors(ISLSEntitlementResponse response)
        {
            _logger.Debug("Entering GetResponseErrors");

            string errorMsg = string.Empty;
            StringBuilder sbError = new StringBuilder();
            List<LicensingError> licensingErrors = new List<LicensingError>();
            // Returns an empty string when the reply lists no errors; otherwise it returns and
            // logs a header, a blank line and one line per error. Example: one error with code 5,
            // name X and description Y gives "Errors recorded:", an empty line, then "Code: 5,
            // Name: X, Description: Y".
            licensingErrors.AddRange(response.Errors.Select(x => new LicensingError(x.Code, x.Description, x.Name)));
            if (licensingErrors.Any())
            {
                sbError.AppendLine("Errors recorded:");
                sbError.AppendLine();
                foreach (LicensingError licenceError in licensingErrors)
                {
                    sbError.AppendLine(licenceError.ToString());
                }
                errorMsg = sbError.ToString();
                _logger.Error(errorMsg);
            }

            _logger.Debug("Leaving GetResponseErrors");

            return errorMsg;
        }

        /// <summary>
        /// Creates the customer entitlement.
        /// </summary>
        /// <param name="entitlement"></param>
        /// <param name="serialNumber"></param>
        /// <returns></returns>
        private static CustomerEntitlement CreateCustomerEntitlement(ISLSEntitlement entitlement, string serialNumber)
        {
            _logger.Debug("Entering CreateCustomerEntitlement");

            // Top-level entitlement fields are copied straight across; FetchSuccessful is always
            // true for objects built here.
            var customerEntitlement = new CustomerEntitlement()
            {
                AccountNumber = entitlement.CustomerIdentifier,
                IssuedDate = entitlement.IssuedDate,
                ExpiryDate = entitlement.ExpiryDate,
                HardwareSignature = entitlement.HardwareSignature,
                FetchSuccessful = true
            };

            string combinedSerialNumbers = string.Empty;

            // Get the software for this product, ordered by serial number
            IEnumerable<ISLSSoftware> orderedSoftware = entitlement.Software;

            // Deferred query that keeps software whose id equals the product id ignoring case and
            // orders it by serial number; the foreach below evaluates it.
            orderedSoftware = entitlement.Software
                .Where(s => string.Compare(s.SoftwareID, QUAVITIA_MMD_MTDBRIDGE_UTILITY, StringComparison.InvariantCultureIgnoreCase) == 0)
                .OrderBy(s => s.SoftwareSerialNumber);

            customerEntitlement.SoftwareEntitlements = new List<SoftwareEntitlement>();

            foreach (ISLSSoftware license in orderedSoftware)
            {
                customerEntitlement.SoftwareEntitlements.Add(CreateSoftwareEntitlement(license));

                // Serials are joined in sorted order with a comma and a space, skipping empty
                // ones; for example, A1, an empty serial and B2 give "A1, B2".
                if (!string.IsNullOrEmpty(license.SoftwareSerialNumber))
                {
                    if (combinedSerialNumbers.Length > 0)
                    {
                        combinedSerialNumbers += ", ";
                    }

                    combinedSerialNumbers += license.SoftwareSerialNumber;
                }
            }

            customerEntitlement.CombinedSerialNumber = combinedSerialNumbers;

            _logger.Debug("Leaving CreateCustomerEntitlement");

            return customerEntitlement;
        }
        
        /// <summary>
        /// Creates the software entitlement.
        /// </summary>
        /// <param name="licence"></param>
        /// <returns></returns>
        private static SoftwareEntitlement CreateSoftwareEntitlement(ISLSSoftware licence)
        {
            _logger.Debug("Entering CreateSoftwareEntitlement");

            // A null item is logged and yields null instead of throwing.
            if (licence == null)
            {
                _logger.Error("Leaving CreateSoftwareEntitlement - Unable to create SoftwareEntitlement from SLSSoftware, licence is null");
                return null;
            }

            // Exact, case-sensitive comparison, unlike the filter in CreateCustomerEntitlement.
            if (licence.SoftwareID != QUAVITIA_MMD_MTDBRIDGE_UTILITY)
            {
                _logger.Error("Leaving CreateSoftwareEntitlement - Software found is not of the expected type. Found = " + licence.SoftwareID);

                return null;
            }

            // LicenceExpiryDate starts as the service's ValidTo, but the cover-expiry value
            // replaces it further down.
            SoftwareEntitlement softwareEntitlement = new SoftwareEntitlement()
            {
                AccountNumber = licence.CustomerIdentifier,
                EntitlementExpiry = licence.EntitlementExpiry,
                SoftwareID = licence.SoftwareID,
                SoftwareSerialNumber = licence.SoftwareSerialNumber,
                SoftwareVersion = licence.SoftwareVersion,
                ValidFrom = licence.ValidFrom,
                LicenceExpiryDate = licence.ValidTo
            };

            // Try and lookup the product cover expiry
            ISLSProperty coverExpiryProperty = licence.Properties.FirstOrDefault(p => p.Name == "sage.coverExpiry");

            // If the sage.coverExpiry property is missing or does not parse under the current
            // culture, the date stays DateTime.MinValue, and that value is what gets stored.
            DateTime productCoverExpiryDate = DateTime.MinValue;

            if (coverExpiryProperty != null)
            {
                DateTime.TryParse(coverExpiryProperty.Value, out productCoverExpiryDate);
            }

            _logger.Debug("CreateSoftwareEntitlement - Setting entitlement ValidTo property to value " + productCoverExpiryDate.ToShortDateString());
            softwareEntitlement.LicenceExpiryDate = productCoverExpiryDate;

            // Collect modules next
            CreateModuleEntitlements(licence, softwareEntitlement);

            _logger.Debug("Leaving CreateSoftwareEntitlement");

            return softwareEntitlement;
        }

        /// <summary>
        /// Maps each module of the software item to a ModuleEntitlement built from its named
        /// properties and adds it to softwareEntitlement.Modules, which must already exist, unless
        /// IsDisabled reports it disabled.
        /// </summary>
        private static void CreateModuleEntitlements(ISLSSoftware licence, SoftwareEntitlement softwareEntitlement)
        {
            _logger.Debug("Entering CreateModuleEntitlements");

            ModuleEntitlement moduleEntitlement; 

            DateTime dateTime;
            int statusID;

            foreach (ISLSModule module in licence.Modules)
            {
                moduleEntitlement = new ModuleEntitlement {Name = module.Name};

                dateTime = DateTime.MinValue;
                // A missing property comes back as an empty string, which fails to parse, so
                // RegistrationDate keeps its default.
                if (DateTime.TryParse(GetModuleProperty(module, "sage.registrationDate"), out dateTime))
                {
                    moduleEntitlement.RegistrationDate = dateTime;
                }

                statusID = 0;
                // Likewise, StatusID is only set when sage.statusId parses as an integer.
                if (int.TryParse(GetModuleProperty(module, "sage.statusId"), out statusID))
                {
                    moduleEntitlement.StatusID = statusID;
                }

                // Missing text properties are stored as empty strings.
                moduleEntitlement.SupportAccountCompanyName = GetModuleProperty(module, "sage.supportAccountCompanyName");
                moduleEntitlement.LicensedVersion = GetModuleProperty(module, "sage.version");

                // IsDisabled is read only after all fields are set; disabled modules are logged
                // and left out.
                if (moduleEntitlement.IsDisabled)
                {
                    _logger.Debug("CreateModuleEntitlements - Module " + moduleEntitlement.Name + " is disabled.");
                }
                else
                {
                    // Properties set for each module
                    softwareEntitlement.Modules.Add(moduleEntitlement);
                }
            }
        }

        /// <summary>
        /// Gets the property from a module.
        /// </summary>
        /// <param name="module"></param>
        /// <param name="key"></param>
        /// <returns></returns>
        private static string GetModuleProperty(ISLSModule module, string key)
        {
            // Takes the first property whose name matches exactly; when none matches, it returns
            // string.Empty.
            string valueToReturn = string.Empty;

            // Try and lookup the property value
            ISLSProperty updateCoverExpiryProperty = module.Properties.FirstOrDefault(p => p.Name == key);

            if (updateCoverExpiryProperty != null)
            {
                valueToReturn = updateCoverExpiryProperty.Value;
            }

            return valueToReturn;
        }

        /// <summary>
        /// Tries to get the customer entitlement with a retry count.
        /// </summary>
        /// <param name="customer"></param>
        /// <param name="software"></param>
        /// <param name="retryCount"></param>
        /// <returns></returns>
        private ISLSEntitlementResponse GetEntitlementForCustomerWithRetry(CustomerDescriptor customer, SoftwareDescriptor software, int retryCount)
        {
            _logger.Debug("Entering GetEntitlementForCustomerWithRetry");

            ISLSEntitlementResponse response;
            SLSResponseState responseState = SLSResponseState.Error;
            // The first call always happens. After an Error reply the thread sleeps two seconds,
            // then retryCount is tested and decremented. With retryCount 1, call one fails and
            // sleeps, 1 > 0 so it retries; call two fails and sleeps, 0 > 0 is false, so the loop
            // ends and returns the last Error reply after two calls and four seconds of sleeping.
            // A Success or Warning reply returns at once.
            do
            {
                // Get the entitlement for the customer - Uses SLS-SDK
                _logger.Debug("GetEntitlementForCustomerWithRetry - Calling SLS-SDK GetEntitlementForCustomer with retry count " + retryCount.ToString());

                response = _service.GetEntitlementForCustomer(customer, software);
                responseState = response.State;

                if (responseState == SLSResponseState.Error)
                {
                    // The sleep also runs after the final failed attempt, and it blocks the
                    // calling thread.
                    System.Threading.Thread.Sleep(2000);
                }
            }
            while (responseState == SLSResponseState.Error && retryCount-- > 0);

            _logger.Debug("Leaving GetEntitlementForCustomerWithRetry");

            return response;
        }
    }
}
