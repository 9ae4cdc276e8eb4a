/*
 * Finds the installed client and loads its native assemblies, so the wrapper classes can bind to
 * them by reflection. Initiator's static constructor reads the install folder from the current
 * user's registry. It then loads the common assembly from that folder and invokes its resolver
 * method. NativeTypes calls Initiator.Dummy first, so this runs before it loads each assembly by
 * partial name and caches the Type objects that every wrapper's static constructor reads. Missing
 * required assemblies throw, missing optional ones leave their types null, and a failed GetType
 * lookup also yields null.
 */
using System;
using System.IO;
using System.Reflection;
using LanreMex.Interfaces;

namespace LanreMex.Cyralia
{
    /// <summary>
    /// Does its setup once, on the first use of any member, and keeps only the resulting install
    /// path. Nothing here can be repeated or reset.
    /// </summary>
    public static class Initiator
    {
        /// <summary>
        /// Subkey under the current user's hive; its ClientInstallLocation value names the client
        /// install folder.
        /// </summary>
        const string REG_PATH = @"Software\Sage\MMS";
        const string REGKEY_VALUE = "ClientInstallLocation";
        /// <summary>
        /// Loaded by full path from the install folder; the resolver type and its public
        /// GetResolver method are then found by name.
        /// </summary>
        const string DEFAULT_ASSEMBLY = @"Sage.Common.dll";
        const string ASSEMBLY_RESOLVER = @"Sage.Common.Utilities.AssemblyResolver";
        const string RESOLVER_METHOD = "GetResolver";

        /// <summary>
        /// Written once, at the end of FindCore200, on every path whether it succeeds or fails.
        /// InstallPath returns it, and Application.ConfigureSageID searches it for the desktop
        /// configuration.
        /// </summary>
        static string _InstallPath;
        static readonly Logger _logger;

        /// <summary>
        /// Dummy method. Called to 'kick-off' the static constructor and initiate the call to FindCore200().
        /// </summary>
        public static void Dummy() { }

        static Initiator()
        {
            // Created before FindCore200 runs because that method logs each of its failures
            // through this logger.
            _logger = Logger.CreateLogger(typeof(Initiator));

            FindCore200();
        }

        /// <summary>
        /// Provide the system with a means to find the specified dependent assemblies.
        /// </summary>
        static void FindCore200()
        {
            // Collect the root path of Sage 200.
            String installPath = String.Empty;

            // Only the current user's hive is read, so a value stored only under the machine hive
            // is not found and installPath stays empty.
            Microsoft.Win32.RegistryKey key = Microsoft.Win32.Registry.CurrentUser;
            Microsoft.Win32.RegistryKey regKey = key.OpenSubKey(REG_PATH);
            if (regKey != null)
            {
                Object obj = regKey.GetValue(REGKEY_VALUE);
                if (obj != null)
                {
                    // The as cast gives null for a non-string registry value, and the
                    // IsNullOrEmpty test below treats that the same as a missing value.
                    installPath = obj as String;
                }
            }

            // Check the assemblies exist.
            if (!String.IsNullOrEmpty(installPath))
            {
                // Path.Combine joins folder and file name, adding a separator when the folder has
                // no trailing one.
                String filePath = Path.Combine(installPath, DEFAULT_ASSEMBLY);
                if (File.Exists(filePath))
                {
                    // LoadFrom loads the file at this exact path, so the resolver type comes from
                    // the installed client folder.
                    Assembly assembly = Assembly.LoadFrom(filePath);
                    Type type = assembly.GetType(ASSEMBLY_RESOLVER);
                    MethodInfo method = type.GetMethod(RESOLVER_METHOD);
                    // The method is static and takes no parameters, so both arguments are null.
                    // Its return value is discarded; only the effects of the call matter.
                    method.Invoke(null, null);
                }
                else
                {
                    // Failures are logged, not thrown, so the static constructor still completes
                    // and callers go on with whatever InstallPath holds.
                    _logger.Error("FindCore200, unable to find assembly: " + filePath);
                }
            }
            else
            {
                _logger.Error("FindCore200, unable to find Install Path");
            }

            // Stores an empty string when the registry key or value is absent, but null when the
            // value exists and is not a string. ConfigureSageID therefore tests it with
            // IsNullOrEmpty.
            _InstallPath = installPath;
        }

        public static String InstallPath
        {
            get { return _InstallPath; }
        }
    }

    /// <summary>
    /// Reading any of its properties runs the static constructor once, and that constructor loads
    /// the assemblies in a fixed order. The const members are compiled into callers and do not
    /// trigger it.
    /// </summary>
    public static class NativeTypes
    {
        public static Assembly PersistentObjectsAssembly { get; private set; }
        public static Assembly CommercialsAssembly { get; private set; }

        public const Int32 BoolPrecision = 4;
        public const Int32 Int16Precision = 5;
        public const Int32 Int32Precision = 10;
        public const Int32 Int64Precision = 19;
        public const Int32 DecimalPrecision = 19;
        public const Int32 DateTimePrecision = 8;

        public const String PRIMARYKEY = "PrimaryKey";

        public static Type DbKeyType { get; private set; }
        public static Type FieldType { get; private set; }
        public static Type FieldsType { get; private set; }
        public static Type IParentType { get; private set; }

        public static Type FilterOperatorType { get; private set; }
        public static Type LogicalOperatorType { get; private set; }

        public static Type QueryType { get; private set; }
        public static Type FilterType { get; private set; }
        public static Type FiltersType { get; private set; }
        public static Type SortType { get; private set; }
        public static Type SortsType { get; private set; }
        public static Type AllowPagingType { get; private set; }
        public static Type PersistentObjectTransactionType { get; private set; }
        public static Type IMetaDataObjectType { get; private set; }
        public static Type IMetaDataObjectCollectionType { get; private set; }

        public static Type SAAClientAPIType { get; private set; }
        public static Type SAADesktopAPIType { get; private set; }
        public static Type DataSourceInfoType { get; private set; }

        public static Type SimpleConnectionResolverType { get; private set; }

        public static Type DataModelSchemaType { get; private set; }
        public static Type DataContextType { get; private set; }

        public static Type ICriterionType { get; private set; }
        public static Type CriterionType { get; private set; }
        public static Type ICriteriaProcessorType { get; private set; }
        public static Type SageDynamicLinqType { get; private set; }

        public static Type ApplicationType { get; private set; }
        public static Type ApplicationContextType { get; private set; }
        public static Type CompanyType { get; private set; }
        public static Type ClaimTypesType { get; private set; }
        public static Type SessionContextValuesType { get; private set; }
        public static Type ConfigurationHelperType { get; private set; }
        public static Type KeepSessionAliveWorkerType { get; private set; }
        public static Type AnalyticsTrackingConfigType { get; private set; }

        // Entity specific
        public static Type ValidatedEventArgsType { get; private set; }
        public static Type IValidatingObject { get; private set; }

        public static Type PersistentCustomerAddressType { get; private set; }
        public static Type PersistentCustomerType { get; private set; }
        public static Type CustomerType { get; private set; }
        public static Type SupplierType { get; private set; }
        public static Type PersistentSupplierAddressType { get; private set; }
        public static Type PersistentSupplierType { get; private set; }

        public static Type SOPOrderReturnType { get; private set; }
        public static Type PersistentSOPOrderReturnLineType { get; private set; }
        public static Type SOPOrderReturnLineType { get; private set; }
        public static Type SOPTradeLineType { get; private set; }
        public static Type SOPStandardItemLineType { get; private set; }
        public static Type SOPFreeTextLineType { get; private set; }
        public static Type SOPAdditionalChargeLineType { get; private set; }
        public static Type SOPCommentLineType { get; private set; }
        public static Type SOPPricingEnquiryType { get; private set; }
        public static Type SOPPricingEnquiryLineType { get; private set; }

        public static Type SLAgedSettingsType { get; private set; }
        public static Type PLAgedSettingsType { get; private set; }

        public static Type AllowableWarningsType { get; private set; }

        public static Type CurrencyType { get; private set; }
        public static Type CurrencyFactoryType { get; private set; }

        public static Type TaxAccountPeriodType { get; private set; }
        public static Type VATReturnType { get; private set; }
        public static Type VATReturnUKType { get; private set; }
        public static Type VATBoxType { get; private set; }

        static NativeTypes()
        {
            // Forces Initiator's static constructor to run first, so GetResolver has been invoked
            // before any of the loads below.
            Initiator.Dummy();

            // LoadWithPartialName returns null instead of throwing when the assembly cannot be
            // found. Each required load is therefore followed by a null check that throws.
            Assembly infra = Assembly.LoadWithPartialName("Sage.Common");
            if (infra == null)
            {
                // An exception here aborts the static constructor. The runtime wraps it in a
                // TypeInitializationException, and every later use of NativeTypes throws again, so
                // loading cannot be retried in the same process.
                throw new Exception("Unable to load assembly Sage.Common.dll");
            }

            // GetType(string) returns null for a name the assembly lacks, so any cached type can
            // be null without an error here. AnalyticsTrackingConfig, SAAClientAPI and
            // ConfigurationHelper.SpecificAppSettings check for that before use.
            DbKeyType = infra.GetType("Sage.Common.Data.DbKey");
            FilterOperatorType = infra.GetType("Sage.Common.Data.FilterOperator");
            LogicalOperatorType = infra.GetType("Sage.Common.Data.LogicalOperator");
            ClaimTypesType = infra.GetType("Sage.Common.IdentityModel.ClaimTypes");
            SessionContextValuesType = infra.GetType("Sage.Common.Contexts.SessionContextValues");
            ConfigurationHelperType = infra.GetType("Sage.Common.Utilities.ConfigurationHelper");

            Assembly objectStore = Assembly.LoadWithPartialName("Sage.ObjectStore");
            if (objectStore == null)
            {
                throw new Exception("Unable to load assembly Sage.ObjectStore.dll");
            }

            // IParent is looked for in the object store first. The utilities assembly below is
            // consulted only when this lookup returns null.
            IParentType = objectStore.GetType("Sage.Common.DataAccess.IParent");
            FieldType = objectStore.GetType("Sage.ObjectStore.Field");
            FieldsType = objectStore.GetType("Sage.ObjectStore.Fields");
            QueryType = objectStore.GetType("Sage.ObjectStore.Query");
            FilterType = objectStore.GetType("Sage.ObjectStore.Filter");
            FiltersType = objectStore.GetType("Sage.ObjectStore.Filters");
            SortType = objectStore.GetType("Sage.ObjectStore.Sort");
            SortsType = objectStore.GetType("Sage.ObjectStore.Sorts");
            IMetaDataObjectType = objectStore.GetType("Sage.ObjectStore.IMetaDataObject");
            IMetaDataObjectCollectionType = objectStore.GetType("Sage.ObjectStore.IMetaDataObjectCollection");
            IValidatingObject = objectStore.GetType("Sage.ObjectStore.IValidatingObject");
            AllowPagingType = objectStore.GetType("Sage.ObjectStore.AllowPagingType");
            ValidatedEventArgsType = objectStore.GetType("Sage.ObjectStore.ValidatedEventArgs");
            PersistentObjectTransactionType = objectStore.GetType("Sage.ObjectStore.PersistentObjectTransaction");

            // Optional: a missing utilities assembly is ignored, and IParentType stays null if
            // neither assembly defines the type.
            Assembly utils = Assembly.LoadWithPartialName("Sage.Utils");
            if (utils != null)
            {
                // Fall back to utils if IParentType was not found.
                if(IParentType == null)
                    IParentType = utils.GetType("Sage.Common.DataAccess.IParent");
            }

            // Required in the same way as the common and object store assemblies; its types are
            // read by SAAClientAPI and AnalyticsTrackingConfig.
            Assembly client = Assembly.LoadWithPartialName("Sage.MMS.SAA.Client");
            if (client == null)
            {
                throw new Exception("Unable to load assembly Sage.MMS.SAA.Client.dll");
            }

            SAAClientAPIType = client.GetType("Sage.MMS.SAA.Client.SAAClientAPI");
            SAADesktopAPIType = client.GetType("Sage.MMS.SAA.Client.SAADesktopAPI");
            DataSourceInfoType = client.GetType("Sage.MMS.SAA.Client.DataSourceInfo");
            KeepSessionAliveWorkerType = client.GetType("Sage.MMS.SAA.Client.KeepSessionAliveWorker");
            AnalyticsTrackingConfigType = client.GetType("Sage.MMS.SAA.Client.AnalyticsTrackingConfig");

            // The loads from here up to the financials assembly are all optional. When one is
            // missing, its types stay null and no exception is raised.
            Assembly system = Assembly.LoadWithPartialName("Sage.Workspace.Core");
            if (system != null)
            {
                SimpleConnectionResolverType = system.GetType("Sage.Workspace.Core.SimpleConnectionResolver");
            }

            Assembly dataModel = Assembly.LoadWithPartialName("Sage.Accounting.DataModel");
            if (dataModel != null)
            {
                DataContextType = dataModel.GetType("Sage.Accounting.DataModel.DataContext");
                SLAgedSettingsType = dataModel.GetType("Sage.Accounting.DataModel.SLAgedSettings");
                PLAgedSettingsType = dataModel.GetType("Sage.Accounting.DataModel.PLAgedSettings");
            }

            Assembly extensions = Assembly.LoadWithPartialName("Sage.Query.Extensions");
            if (extensions != null)
            {
                DataModelSchemaType = extensions.GetType("Sage.Query.Extensions.Schema");

                ICriterionType = extensions.GetType("Sage.Query.Extensions.ICriterion");
                ICriteriaProcessorType = extensions.GetType("Sage.Query.Extensions.ICriteriaProcessor");
            }

            Assembly dynamicLinq = Assembly.LoadWithPartialName("Sage.Common.DynamicLinq");
            if (dynamicLinq != null)
            {
                SageDynamicLinqType = dynamicLinq.GetType("Sage.Common.LinqExtensions.SageDynamicLinq");
            }

            // The second assembly, whose criterion type has a different full name, is tried only
            // when this first load returns null. If the first assembly loads but lacks the type,
            // there is no fallback and CriterionType is null.
            Assembly linq = Assembly.LoadWithPartialName("Sage.Query.Engine.DataProvider.Linq.Common");
            if (linq != null)
            {
                CriterionType = linq.GetType("Sage.Query.Engine.DataProvider.Linq.Common.DTO.DefaultCriterionValue");
            }
            else
            {
                linq = Assembly.LoadWithPartialName("Sage.Query.Engine.DataProvider.Linq");
                if (linq != null)
                {
                    CriterionType = linq.GetType("Sage.Query.Engine.DataProvider.Linq.Criterion");
                }
            }

            // Required: the application, company, ledger, currency and tax types all come from
            // this assembly.
            Assembly financials = Assembly.LoadWithPartialName("Sage.Accounting.Financials");
            if (financials == null)
            {
                throw new Exception("Unable to load assembly Sage.Accounting.Financials.dll");
            }

            ApplicationType = financials.GetType("Sage.Accounting.Application");
            ApplicationContextType = financials.GetType("Sage.Accounting.ApplicationContext");
            CompanyType = financials.GetType("Sage.Accounting.Company");

            CustomerType = financials.GetType("Sage.Accounting.SalesLedger.Customer");
            SupplierType = financials.GetType("Sage.Accounting.PurchaseLedger.Supplier");
            AllowableWarningsType = financials.GetType("Sage.Accounting.Common.AllowableWarnings");
            CurrencyType = financials.GetType("Sage.Accounting.SystemManager.FinancialCurrency");
            CurrencyFactoryType = financials.GetType("Sage.Accounting.SystemManager.FinancialCurrencyFactory");

            TaxAccountPeriodType = financials.GetType("Sage.Accounting.TaxModule.TaxAccountPeriod");
            VATReturnType = financials.GetType("Sage.Accounting.TaxModule.VATReturn");
            VATReturnUKType = financials.GetType("Sage.Accounting.TaxModule.VATReturnUK");
            // When the UK-specific return type is absent, VATReturnUKType points at the general
            // VATReturnType, so it is null only if both are missing.
            if (VATReturnUKType == null)
            {
                VATReturnUKType = VATReturnType;
            }
            VATBoxType = financials.GetType("Sage.Accounting.TaxModule.VATBox");

            // Assigned to the public property before the null check, and required like the
            // financials assembly.
            CommercialsAssembly = Assembly.LoadWithPartialName("Sage.Accounting.Commercials");
            if (CommercialsAssembly == null)
            {
                throw new Exception("Unable to load assembly Sage.Accounting.Commercials.dll");
            }

            SOPOrderReturnType = CommercialsAssembly.GetType("Sage.Accounting.SOP.SOPOrderReturn");
            SOPOrderReturnLineType = CommercialsAssembly.GetType("Sage.Accounting.SOP.SOPOrderReturnLine");
            SOPTradeLineType = CommercialsAssembly.GetType("Sage.Accounting.SOP.SOPTradeLine");
            SOPStandardItemLineType = CommercialsAssembly.GetType("Sage.Accounting.SOP.SOPStandardItemLine");
            SOPFreeTextLineType = CommercialsAssembly.GetType("Sage.Accounting.SOP.SOPFreeTextLine");
            SOPAdditionalChargeLineType = CommercialsAssembly.GetType("Sage.Accounting.SOP.SOPAdditionalChargeLine");
            SOPCommentLineType = CommercialsAssembly.GetType("Sage.Accounting.SOP.SOPCommentLine");
            SOPPricingEnquiryType = CommercialsAssembly.GetType("Sage.Accounting.SOP.SOPPricingEnquiry");
            SOPPricingEnquiryLineType = CommercialsAssembly.GetType("Sage.Accounting.SOP.SOPPricingEnquiryLine");

            PersistentObjectsAssembly = Assembly.LoadWithPartialName("Sage.Accounting.PersistentObjects");
            if (PersistentObjectsAssembly == null)
            {
                throw new Exception("Unable to load assembly Sage.Accounting.PersistentObjects.dll");
            }
            PersistentCustomerType = PersistentObjectsAssembly.GetType("Sage.Accounting.PersistentCustomer");
            // The customer and supplier address properties map to the native location types, whose
            // names differ from the property names.
            PersistentCustomerAddressType = PersistentObjectsAssembly.GetType("Sage.Accounting.PersistentSLCustomerLocation");
            PersistentSupplierType = PersistentObjectsAssembly.GetType("Sage.Accounting.PersistentSupplier");
            PersistentSupplierAddressType = PersistentObjectsAssembly.GetType("Sage.Accounting.PersistentPLSupplierLocation");

            // This line type comes from the persistent-objects assembly, while
            // SOPOrderReturnLineType above comes from the commercials assembly.
            PersistentSOPOrderReturnLineType = PersistentObjectsAssembly.GetType("Sage.Accounting.PersistentSOPOrderReturnLine");

        }
    }
}
