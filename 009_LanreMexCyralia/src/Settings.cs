/*
 * Holds a fixed, in-memory registry of entity descriptions. Each one ties a short entity name to
 * an assembly name, the full names of an item type, its collection type and their factory types, a
 * default sort, and optional lists of child-object properties and renamed fields. The registry
 * lives in static fields of Settings, built once by static initializers that run in textual order,
 * so the helper arrays must be declared before EntityCache, which reads them. Callers resolve a
 * name through FetchEntitySettings, which scans EntityCache and throws when nothing matches; a
 * ForeignObject's EntityTypeName can be fed back into the same lookup to reach a child entity's
 * settings. EntitySettings, ForeignObject and RenamedField are plain holders with public, writable
 * fields and no validation.
 */
using System;

namespace LanreMex.Cyralia
{
    /// <summary>
    /// Every member shown is static, so all callers in the process share the same arrays and
    /// entries; changing an array element or a field of an entry changes what every later lookup
    /// sees.
    /// </summary>
    public class Settings
    {
        /// <summary>
        /// Child-object map for the Customer entry: each pair names a property on the customer and
        /// the EntityCache name describing the object found there, e.g. "Contacts" leads to the
        /// "CustomerContact" entry. It must stay above EntityCache because static initializers run
        /// top to bottom; if it were declared after, the Customer entry would capture null here.
        /// </summary>
        public static ForeignObject[] CustomerForeignObjects = new ForeignObject[] {

            new ForeignObject("MainAddress", "CustomerAddress"),
            new ForeignObject("Contacts", "CustomerContact")
        };

        /// <summary>
        /// Maps each contact-value property to one of two EntityCache names: the three phone-style
        /// properties share "CustomerContactPhoneValue" and the two single-text properties share
        /// "CustomerContactSingleValue". Both target entries describe the same item and collection
        /// types and differ only in Name, so the split exists only in the name a caller looks up.
        /// It is attached to the CustomerContact entry.
        /// </summary>
        public static ForeignObject[] CustomerContactValueForeignObjects = new ForeignObject[] {
            new ForeignObject("Telephones", "CustomerContactPhoneValue"),
            new ForeignObject("Mobiles", "CustomerContactPhoneValue"),
            new ForeignObject("Faxes", "CustomerContactPhoneValue"),
            new ForeignObject("Emails", "CustomerContactSingleValue"),
            new ForeignObject("Websites", "CustomerContactSingleValue")
        };

        /// <summary>
        /// Supplier counterpart of CustomerForeignObjects, with a third pair that routes
        /// "PrimaryBank" to the "SupplierBank" entry; the customer map has no such pair.
        /// </summary>
        public static ForeignObject[] SupplierForeignObjects = new ForeignObject[] {

            new ForeignObject("MainAddress", "SupplierAddress"),
            new ForeignObject("Contacts", "SupplierContact"),
            new ForeignObject("PrimaryBank", "SupplierBank")
        };

        /// <summary>
        /// Mirrors CustomerContactValueForeignObjects with supplier-side names, keeping the same
        /// phone versus single-value split; it is attached to the SupplierContact entry.
        /// </summary>
        public static ForeignObject[] SupplierContactValueForeignObjects = new ForeignObject[] {
            new ForeignObject("Telephones", "SupplierContactPhoneValue"),
            new ForeignObject("Mobiles", "SupplierContactPhoneValue"),
            new ForeignObject("Faxes", "SupplierContactPhoneValue"),
            new ForeignObject("Emails", "SupplierContactSingleValue"),
            new ForeignObject("Websites", "SupplierContactSingleValue")
        };

        /// <summary>
        /// Single pair linking the "Lines" property to the "SOPOrderReturnLine" entry. One array
        /// instance is shared by the order, return, proforma, quote and price-check entries,
        /// including the View variants of orders and returns, so editing it changes all of them at
        /// once.
        /// </summary>
        public static ForeignObject[] SOPOrderReturnForeignObjects = new ForeignObject[] {

            new ForeignObject("Lines","SOPOrderReturnLine")
        };

        /// <summary>
        /// Same shape as SOPOrderReturnForeignObjects but points "Lines" at the
        /// "SOPOrderReturnLineView" entry, whose type names match those of "SOPOrderReturnLine".
        /// </summary>
        public static ForeignObject[] SOPOrderReturnViewForeignObjects = new ForeignObject[] {

            new ForeignObject("Lines","SOPOrderReturnLineView")
        };

        /// <summary>
        /// Pairs of a property name and a field name for the customer contact-value entries, e.g.
        /// "ValueAreaCode" with "ContactValueAreaCode". One instance is shared by
        /// CustomerContactValue, CustomerContactSingleValue and CustomerContactPhoneValue.
        /// </summary>
        public static RenamedField[] CustomerContactValueRenamedFields = new RenamedField[] {
            new RenamedField("ValueCountryCode","ContactValueCountryCode"),
            new RenamedField("ValueAreaCode","ContactValueAreaCode"),
            new RenamedField("ValueSubscriberNumber","ContactValueSubscriberNumber")
        };

        /// <summary>
        /// The two names differ only in the case of the S, so they are distinct strings under
        /// ordinal comparison. Attached to the Customer entry only, not to CustomerLookup.
        /// </summary>
        public static RenamedField[] CustomerRenamedFields = new RenamedField[] {
            new RenamedField("MainWebSite","MainWebsite")
        };

        /// <summary>
        /// Same content as CustomerContactValueRenamedFields but a separate array, so the supplier
        /// contact-value entries can be changed without touching the customer ones.
        /// </summary>
        public static RenamedField[] SupplierContactValueRenamedFields = new RenamedField[] {
            new RenamedField("ValueCountryCode","ContactValueCountryCode"),
            new RenamedField("ValueAreaCode","ContactValueAreaCode"),
            new RenamedField("ValueSubscriberNumber","ContactValueSubscriberNumber")
        };

        /// <summary>
        /// Supplier copy of CustomerRenamedFields, attached only to the Supplier entry, not to
        /// SupplierLookup.
        /// </summary>
        public static RenamedField[] SupplierRenamedFields = new RenamedField[] {
            new RenamedField("MainWebSite","MainWebsite")
        };

        /// <summary>
        /// Ordered table searched by FetchEntitySettings; each entry's Name is the lookup key and
        /// the first match wins, so order would matter only if a name repeated. Several names
        /// describe the same types with different extras: "Customer" carries foreign objects and
        /// renamed fields, while "CustomerLookup" has the same type names and sort but neither
        /// list, and "SOPOrderHeader" drops the Lines map that "SOPOrder" carries. Factory names
        /// appear as full names, empty strings or null. The nine-argument order must be kept
        /// exactly, because the arguments are mostly plain strings and a swap would still compile.
        /// </summary>
        public static EntitySettings[] EntityCache = new EntitySettings[] {

                #region Sales Ledger

                new EntitySettings("Customer", "Sage.Accounting.Financials", "Sage.Accounting.SalesLedger.Customer", "Sage.Accounting.SalesLedger.Customers", "Sage.Accounting.SalesLedger.CustomerFactory", "Sage.Accounting.SalesLedger.CustomersFactory", "Reference",CustomerForeignObjects, CustomerRenamedFields),
                new EntitySettings("CustomerAddress", "Sage.Accounting.Financials", "Sage.Accounting.SalesLedger.CustomerAddress", "Sage.Accounting.SalesLedger.CustomerAddresses", "Sage.Accounting.SalesLedger.CustomerAddressFactory", "Sage.Accounting.SalesLedger.CustomerAddressesFactory", String.Empty, null, null),
                new EntitySettings("CustomerContact", "Sage.Accounting.Financials", "Sage.Accounting.SalesLedger.CustomerContact", "Sage.Accounting.SalesLedger.CustomerContacts", "Sage.Accounting.SalesLedger.CustomerContactFactory", "Sage.Accounting.SalesLedger.CustomerContactsFactory", String.Empty,CustomerContactValueForeignObjects, null),
                new EntitySettings("CustomerContactValue", "Sage.Accounting.Financials", "Sage.Accounting.SalesLedger.CustomerContactValue", "Sage.Accounting.SalesLedger.CustomerContactValues", "Sage.Accounting.SalesLedger.CustomerContactValueFactory", "Sage.Accounting.SalesLedger.CustomerContactValuesFactory", String.Empty,null, CustomerContactValueRenamedFields),
                new EntitySettings("CustomerContactSingleValue", "Sage.Accounting.Financials", "Sage.Accounting.SalesLedger.CustomerContactValue", "Sage.Accounting.SalesLedger.CustomerContactValues", "Sage.Accounting.SalesLedger.CustomerContactValueFactory", "Sage.Accounting.SalesLedger.CustomerContactValuesFactory", String.Empty, null, CustomerContactValueRenamedFields),
                new EntitySettings("CustomerContactPhoneValue", "Sage.Accounting.Financials", "Sage.Accounting.SalesLedger.CustomerContactValue", "Sage.Accounting.SalesLedger.CustomerContactValues", "Sage.Accounting.SalesLedger.CustomerContactValueFactory", "Sage.Accounting.SalesLedger.CustomerContactValuesFactory", String.Empty, null, CustomerContactValueRenamedFields),
                new EntitySettings("CustomerPostedTran", "Sage.Accounting.Financials", "Sage.Accounting.SalesLedger.PostedSalesAccountEntry", "Sage.Accounting.SalesLedger.PostedSalesAccountEntries", "Sage.Accounting.SalesLedger.PostedSalesAccountEntryFactory", "Sage.Accounting.SalesLedger.PostedSalesAccountEntriesFactory", String.Empty, null, null),
                new EntitySettings("CustomerPostedTranView", "Sage.Accounting.Financials", "Sage.Accounting.SalesLedger.Views.TransactionEnquiryView", "Sage.Accounting.SalesLedger.Views.TransactionEnquiryViews", null, null, String.Empty, null, null),
                new EntitySettings("CustomerMemo", "Sage.Accounting.Financials", "Sage.Accounting.SalesLedger.CustomerMemoNote", "Sage.Accounting.SalesLedger.CustomerMemoNotes", "Sage.Accounting.SalesLedger.CustomerMemoNoteFactory", "Sage.Accounting.SalesLedger.CustomerMemoNotesFactory", String.Empty, null, null),
                new EntitySettings("CustomerTranMemo", "Sage.Accounting.Financials", "Sage.Accounting.SalesLedger.CustomerAccountEntryMemoNote", "Sage.Accounting.SalesLedger.CustomerAccountEntryMemoNotes", "Sage.Accounting.SalesLedger.CustomerAccountEntryMemoNoteFactory", "Sage.Accounting.SalesLedger.CustomerAccountEntryMemoNotesFactory", String.Empty, null, null),
                //CustomerAgedBalance is in Sage.Accounting.SalesLedger.Views.CustomerBalanceView.dll - but doesn't apply since it's a view
                new EntitySettings("CustomerPeriod", "Sage.Accounting.Financials", "Sage.Accounting.SalesLedger.Views.SalesPeriodBalancesView", "Sage.Accounting.SalesLedger.Views.SalesPeriodBalancesViews", null, null, String.Empty, null, null),
                new EntitySettings("SLPeriod", "Sage.Accounting.Financials", "Sage.Accounting.SalesLedger.SalesAccountPeriod", "Sage.Accounting.SalesLedger.SalesAccountPeriods", "Sage.Accounting.SalesLedger.SalesAccountPeriodFactory", "Sage.Accounting.SalesLedger.SalesAccountPeriodsFactory", "EndDate", null, null),
                //CustomerOverdueBalance is in Sage.Accounting.SalesLedger.Views.CustomerBalanceView.dll - but doesn't apply since it's a view

                #endregion

                #region Purchase Ledger

                new EntitySettings("Supplier", "Sage.Accounting.Financials", "Sage.Accounting.PurchaseLedger.Supplier", "Sage.Accounting.PurchaseLedger.Suppliers", "Sage.Accounting.PurchaseLedger.SupplierFactory", "Sage.Accounting.PurchaseLedger.SuppliersFactory", "Reference",SupplierForeignObjects,SupplierRenamedFields),
                new EntitySettings("SupplierAddress", "Sage.Accounting.Financials", "Sage.Accounting.PurchaseLedger.SupplierAddress", "Sage.Accounting.PurchaseLedger.SupplierAddresses", "Sage.Accounting.PurchaseLedger.SupplierAddressFactory", "Sage.Accounting.PurchaseLedger.SupplierAddressesFactory", String.Empty, null, null),
                new EntitySettings("SupplierContact", "Sage.Accounting.Financials", "Sage.Accounting.PurchaseLedger.SupplierContact", "Sage.Accounting.PurchaseLedger.SupplierContacts", "Sage.Accounting.PurchaseLedger.SupplierContactFactory", "Sage.Accounting.PurchaseLedger.SupplierContactsFactory", String.Empty, SupplierContactValueForeignObjects, null),
                new EntitySettings("SupplierContactValue", "Sage.Accounting.Financials", "Sage.Accounting.PurchaseLedger.SupplierContactValue", "Sage.Accounting.PurchaseLedger.SupplierContactValues", "Sage.Accounting.PurchaseLedger.SupplierContactValueFactory", "Sage.Accounting.PurchaseLedger.SupplierContactValuesFactory", String.Empty, null, SupplierContactValueRenamedFields),
                new EntitySettings("SupplierContactSingleValue", "Sage.Accounting.Financials", "Sage.Accounting.PurchaseLedger.SupplierContactValue", "Sage.Accounting.PurchaseLedger.SupplierContactValues", "Sage.Accounting.PurchaseLedger.SupplierContactValueFactory", "Sage.Accounting.PurchaseLedger.SupplierContactValuesFactory", String.Empty, null, SupplierContactValueRenamedFields),
                new EntitySettings("SupplierContactPhoneValue", "Sage.Accounting.Financials", "Sage.Accounting.PurchaseLedger.SupplierContactValue", "Sage.Accounting.PurchaseLedger.SupplierContactValues", "Sage.Accounting.PurchaseLedger.SupplierContactValueFactory", "Sage.Accounting.PurchaseLedger.SupplierContactValuesFactory", String.Empty,null, SupplierContactValueRenamedFields),
                new EntitySettings("SupplierPostedTran", "Sage.Accounting.Financials", "Sage.Accounting.PurchaseLedger.PostedPurchaseAccountEntry", "Sage.Accounting.PurchaseLedger.PostedPurchaseAccountEntries", "Sage.Accounting.PurchaseLedger.PostedPurchaseAccountEntryFactory", "Sage.Accounting.PurchaseLedger.PostedPurchaseAccountEntriesFactory", String.Empty, null, null),
                new EntitySettings("SupplierPostedTranView", "Sage.Accounting.Financials", "Sage.Accounting.PurchaseLedger.Views.TransactionEnquiryView", "Sage.Accounting.PurchaseLedger.Views.TransactionEnquiryViews", null, null, String.Empty, null, null),
                new EntitySettings("SupplierMemo", "Sage.Accounting.Financials", "Sage.Accounting.PurchaseLedger.SupplierMemoNote", "Sage.Accounting.PurchaseLedger.SupplierMemoNotes", "Sage.Accounting.PurchaseLedger.SupplierMemoNoteFactory", "Sage.Accounting.PurchaseLedger.SupplierMemoNotesFactory", String.Empty, null, null),
                new EntitySettings("SupplierTranMemo", "Sage.Accounting.Financials", "Sage.Accounting.PurchaseLedger.SupplierAccountEntryMemoNote", "Sage.Accounting.PurchaseLedger.SupplierAccountEntryMemoNotes", "Sage.Accounting.PurchaseLedger.SupplierAccountEntryMemoNoteFactory", "Sage.Accounting.PurchaseLedger.SupplierAccountEntryMemoNotesFactory", String.Empty, null, null),
                new EntitySettings("SupplierBank", "Sage.Accounting.Financials", "Sage.Accounting.PurchaseLedger.SupplierBank", "Sage.Accounting.PurchaseLedger.SupplierBanks", "Sage.Accounting.PurchaseLedger.SupplierBankFactory", "Sage.Accounting.PurchaseLedger.SupplierBanksFactory", String.Empty, null, null),
                //SupplierAgedBalance is in Sage.Accounting.PurchaseLedger.Views.SupplierBalanceView.dll - but doesn't apply since it's a view
                new EntitySettings("SupplierPeriod", "Sage.Accounting.Financials", "Sage.Accounting.PurchaseLedger.Views.SupplierPeriodBalancesView", "Sage.Accounting.PurchaseLedger.Views.SupplierPeriodBalancesViews", null, null, String.Empty, null, null),
                new EntitySettings("PLPeriod", "Sage.Accounting.Financials", "Sage.Accounting.PurchaseLedger.PurchaseAccountPeriod", "Sage.Accounting.PurchaseLedger.PurchaseAccountPeriods", "Sage.Accounting.PurchaseLedger.PurchaseAccountPeriodFactory", "Sage.Accounting.PurchaseLedger.PurchaseAccountPeriodsFactory", "EndDate", null, null),
                //SupplierOverdueBalance is in Sage.Accounting.PurchaseLedger.Views.SupplierBalanceView.dll - but doesn't apply since it's a view
                #endregion

                #region Nominal Ledger

                new EntitySettings("NominalCode", "Sage.Accounting.Financials", "Sage.Accounting.NominalLedger.NominalCode", "Sage.Accounting.NominalLedger.NominalCodes", "Sage.Accounting.NominalLedger.NominalCodeFactory", "Sage.Accounting.NominalLedger.NominalCodesFactory", "Reference, CostCentreCode, DepartmentCode", null, null),

                #endregion

                #region System

                new EntitySettings("Currency", "Sage.Accounting.Financials", "Sage.Accounting.SystemManager.FinancialCurrency", "Sage.Accounting.SystemManager.FinancialCurrencies", "Sage.Accounting.SystemManager.FinancialCurrencyFactory", "Sage.Accounting.SystemManager.FinancialCurrenciesFactory", "Name", null, null),

                #endregion

                #region Tax

                new EntitySettings("TaxCode", "Sage.Accounting.Financials", "Sage.Accounting.TaxModule.TaxCode", "Sage.Accounting.TaxModule.TaxCodes", "Sage.Accounting.TaxModule.TaxCodeFactory", "Sage.Accounting.TaxModule.TaxCodesFactory", "Code", null, null),
                new EntitySettings("CountryCode", "Sage.Accounting.Financials", "Sage.Accounting.SystemManager.CountryCode", "Sage.Accounting.SystemManager.CountryCodes", "Sage.Accounting.SystemManager.CountryCodeFactory", "Sage.Accounting.SystemManager.CountryCodesFactory", "Code", null, null),

                #endregion

                #region Priceing

                new EntitySettings("PriceBand", "Sage.Accounting.Commercials", "Sage.Accounting.PriceBook.PriceBand", "Sage.Accounting.PriceBook.PriceBands", String.Empty, String.Empty, String.Empty, null, null),
                new EntitySettings("CustDiscountGroup", "Sage.Accounting.Commercials", "Sage.Accounting.PriceBook.CustomerDiscountGroup", "Sage.Accounting.PriceBook.CustomerDiscountGroups", String.Empty, String.Empty, String.Empty, null, null),

                #endregion

                #region SYSPaymentTermsBasis

                new EntitySettings("PaymentTermsBasis", "Sage.Accounting.PersistentObjects", "Sage.Accounting.PersistentSYSPaymentTermsBasis", "Sage.Accounting.PersistentSYSPaymentTermsBasiss", String.Empty, String.Empty, String.Empty, null, null),

                #endregion

                #region Lookups
                new EntitySettings("CustomerLookup", "Sage.Accounting.Financials", "Sage.Accounting.SalesLedger.Customer", "Sage.Accounting.SalesLedger.Customers", "Sage.Accounting.SalesLedger.CustomerFactory", "Sage.Accounting.SalesLedger.CustomersFactory", "Reference", null, null),
                new EntitySettings("SupplierLookup", "Sage.Accounting.Financials", "Sage.Accounting.PurchaseLedger.Supplier", "Sage.Accounting.PurchaseLedger.Suppliers", "Sage.Accounting.PurchaseLedger.SupplierFactory", "Sage.Accounting.PurchaseLedger.SuppliersFactory", "Reference", null, null),
                new EntitySettings("NominalCodeLookup", "Sage.Accounting.Financials", "Sage.Accounting.NominalLedger.NominalCode", "Sage.Accounting.NominalLedger.NominalCodes", "Sage.Accounting.NominalLedger.NominalCodeFactory", "Sage.Accounting.NominalLedger.NominalCodesFactory", "Reference, CostCentreCode, DepartmentCode", null, null),
                new EntitySettings("CurrencyLookup", "Sage.Accounting.Financials", "Sage.Accounting.SystemManager.FinancialCurrency", "Sage.Accounting.SystemManager.FinancialCurrencies", "Sage.Accounting.SystemManager.FinancialCurrencyFactory", "Sage.Accounting.SystemManager.FinancialCurrenciesFactory", "Name", null, null),
                new EntitySettings("SalesTaxCodeLookup", "Sage.Accounting.Financials", "Sage.Accounting.TaxModule.TaxCode", "Sage.Accounting.TaxModule.TaxCodes", "Sage.Accounting.TaxModule.TaxCodeFactory", "Sage.Accounting.TaxModule.TaxCodesFactory", "Code", null, null),
                new EntitySettings("PurchaseTaxCodeLookup", "Sage.Accounting.Financials", "Sage.Accounting.TaxModule.TaxCode", "Sage.Accounting.TaxModule.TaxCodes", "Sage.Accounting.TaxModule.TaxCodeFactory", "Sage.Accounting.TaxModule.TaxCodesFactory", "Code", null, null),
                new EntitySettings("CountryCodeLookup", "Sage.Accounting.Financials", "Sage.Accounting.SystemManager.CountryCode", "Sage.Accounting.SystemManager.CountryCodes", "Sage.Accounting.SystemManager.CountryCodeFactory", "Sage.Accounting.SystemManager.CountryCodesFactory", "Code", null, null),
                new EntitySettings("PriceBandLookup", "Sage.Accounting.Commercials", "Sage.Accounting.PriceBook.PriceBand", "Sage.Accounting.PriceBook.PriceBands", String.Empty, String.Empty, String.Empty, null, null),
                new EntitySettings("CustDiscountGroupLookup", "Sage.Accounting.Commercials", "Sage.Accounting.PriceBook.CustomerDiscountGroup", "Sage.Accounting.PriceBook.CustomerDiscountGroups", String.Empty, String.Empty, String.Empty, null, null),
                new EntitySettings("SalutationLookup","Sage.Accounting.Financials","Sage.Accounting.Common.Salutation","Sage.Accounting.Common.Salutations","Sage.Accounting.Common.SalutationFactory","Sage.Accounting.Common.SalutationsFactory","SequenceNumber", null, null),

                #endregion

                #region Stock Items

                new EntitySettings("ProductGroupLookup", "Sage.Accounting.Commercials", "Sage.Accounting.Stock.ProductGroup", "Sage.Accounting.Stock.ProductGroups", string.Empty, string.Empty, "Code", null, null),
                new EntitySettings("StockItemLookup", "Sage.Accounting.Commercials", "Sage.Accounting.Stock.StockItem", "Sage.Accounting.Stock.StockItems", string.Empty, string.Empty, "Code", null, null),
                new EntitySettings("SOPStockItemLookup", "Sage.Accounting.Commercials", "Sage.Accounting.Stock.StockItem", "Sage.Accounting.Stock.StockItems", string.Empty, string.Empty, "Code", null, null),
                new EntitySettings("WarehouseLookup", "Sage.Accounting.Commercials", "Sage.Accounting.Stock.Warehouse", "Sage.Accounting.Stock.Warehouses", string.Empty, string.Empty, "Name", null, null),
                new EntitySettings("SOPAddChargeLookup", "Sage.Accounting.Commercials", "Sage.Accounting.SOP.SOPAdditionalCharge", "Sage.Accounting.SOP.SOPAdditionalCharges", string.Empty, string.Empty, "Code", null, null),
                new EntitySettings("SOPDeliveryAddress", "Sage.Accounting.Commercials", "Sage.Accounting.SOP.CustDeliveryAddress", "Sage.Accounting.SOP.CustDeliveryAddresses", string.Empty, string.Empty, "", null, null),

                new EntitySettings("StockItem", "Sage.Accounting.Commercials", "Sage.Accounting.Stock.StockItem", "Sage.Accounting.Stock.StockItems", String.Empty, String.Empty, "Code", null, null),
                new EntitySettings("Warehouse", "Sage.Accounting.Commercials", "Sage.Accounting.Stock.Warehouse", "Sage.Accounting.Stock.Warehouses", String.Empty, String.Empty, "Name", null, null),
                new EntitySettings("WarehouseItem", "Sage.Accounting.Commercials", "Sage.Accounting.Stock.WarehouseItem", "Sage.Accounting.Stock.WarehouseItems", String.Empty, String.Empty, String.Empty, null, null),
                new EntitySettings("BinItem", "Sage.Accounting.Commercials", "Sage.Accounting.Stock.BinItem", "Sage.Accounting.Stock.BinItems", String.Empty, String.Empty, "BinName", null, null),
                new EntitySettings("StockItemUnit", "Sage.Accounting.Commercials", "Sage.Accounting.Stock.StockItemUnit", "Sage.Accounting.Stock.StockItemUnits", String.Empty, String.Empty, String.Empty, null, null),
                new EntitySettings("StockItemUnitUOMType", "Sage.Accounting.Commercials", "Sage.Accounting.Stock.StockItemUnitUOMType", "Sage.Accounting.Stock.StockItemUnitUOMTypes", String.Empty, String.Empty, String.Empty, null, null),
                new EntitySettings("CashAcctInvoiceAddress", "Sage.Accounting.Commercials", "Sage.Accounting.SOP.CashAcctInvoiceAddress", "Sage.Accounting.SOP.CashAcctInvoiceAddresses", String.Empty, String.Empty, String.Empty, null, null),
                new EntitySettings("SOPDocDelAddress", "Sage.Accounting.Commercials", "Sage.Accounting.SOP.SOPDocDelAddress", "Sage.Accounting.SOP.SOPDocDelAddresses", String.Empty, String.Empty, String.Empty, null, null),
                //StockAgedBalance is in Stock and Products - but doesn't apply since it's a view
                //StockTransByDateRange is in Stock and Products - but doesn't apply since it's a view
                //StockAgedTransaction is in Stock and Products - but doesn't apply since it's a view
                //StockOnHandForAgedValuation is in Stock and Products - but doesn't apply since it's a view
                //StockTotalStockValue is in Stock and Products - but doesn't apply since it's a view
                new EntitySettings("StockTransaction", "Sage.Accounting.Commercials", "Sage.Accounting.Stock.PostedStockEntry", "Sage.Accounting.Stock.PostedStockEntries", String.Empty, String.Empty, "ItemDbKey", null, null),
                new EntitySettings("StockTransactionType", "Sage.Accounting.Commercials", "Sage.Accounting.Stock.TransactionType", "Sage.Accounting.Stock.TransactionTypes", String.Empty, String.Empty, "ItemDbKey", null, null),

                #endregion

                #region SOP - Order, Return, Quote, Credit

                new EntitySettings("BestPricePicker", "Sage.Accounting.Commercials", "Sage.Accounting.SOP.SOPPricingEnquiry", "Sage.Accounting.SOP.SOPPricingEnquiry", "", "", "", null, null),
				
                //Order
                new EntitySettings("SOPOrder","Sage.Accounting.Commercials","Sage.Accounting.SOP.SOPOrder","Sage.Accounting.SOP.SOPOrders","","","DocumentNo", SOPOrderReturnForeignObjects, null),
                new EntitySettings("SOPOrderView","Sage.Accounting.Commercials","Sage.Accounting.SOP.SOPOrder","Sage.Accounting.SOP.SOPOrders","","","DocumentNo", SOPOrderReturnForeignObjects, null),
                new EntitySettings("SOPOrderHeader","Sage.Accounting.Commercials","Sage.Accounting.SOP.SOPOrder","Sage.Accounting.SOP.SOPOrders","","","DocumentNo", null, null),
				
                //Returns
                new EntitySettings("SOPReturn","Sage.Accounting.Commercials","Sage.Accounting.SOP.SOPReturn","Sage.Accounting.SOP.SOPReturns","","","DocumentNo", SOPOrderReturnForeignObjects, null),
                new EntitySettings("SOPReturnView","Sage.Accounting.Commercials","Sage.Accounting.SOP.SOPReturn","Sage.Accounting.SOP.SOPReturns","","","DocumentNo", SOPOrderReturnForeignObjects, null),
                new EntitySettings("SOPReturnHeader","Sage.Accounting.Commercials","Sage.Accounting.SOP.SOPReturn","Sage.Accounting.SOP.SOPReturns","","","DocumentNo", null, null),

                //Proforma
                new EntitySettings("SOPProforma","Sage.Accounting.Commercials","Sage.Accounting.SOP.SOPProforma","Sage.Accounting.SOP.SOPProformas","","","DocumentNo", SOPOrderReturnForeignObjects, null),
                new EntitySettings("SOPProformaHeader","Sage.Accounting.Commercials","Sage.Accounting.SOP.SOPProforma","Sage.Accounting.SOP.SOPProformas","","","DocumentNo", null, null),
                
                //Quotes
                new EntitySettings("SOPQuote","Sage.Accounting.Commercials","Sage.Accounting.SOP.SOPQuote","Sage.Accounting.SOP.SOPQuotes","", "", "DocumentNo",SOPOrderReturnForeignObjects, null),
                new EntitySettings("SOPQuoteHeader","Sage.Accounting.Commercials","Sage.Accounting.SOP.SOPQuote","Sage.Accounting.SOP.SOPQuotes","", "", "DocumentNo", null, null),
                new EntitySettings("SOPQuoteConverter", "Sage.Accounting.Commercials", "Sage.Accounting.SOP.SOPQuote", "Sage.Accounting.SOP.SOPQuotes", String.Empty, String.Empty, String.Empty, null, null),
                new EntitySettings("SOPPriceCheck","Sage.Accounting.Commercials","Sage.Accounting.SOP.SOPQuote","Sage.Accounting.SOP.SOPQuotes","","","DocumentNo", SOPOrderReturnForeignObjects, null ),

                //Lines
                new EntitySettings("SOPOrderReturnLine","Sage.Accounting.Commercials","Sage.Accounting.SOP.SOPOrderReturnLine","Sage.Accounting.SOP.SOPOrderReturnLines","","","", null, null),
                new EntitySettings("SOPOrderReturnLineView","Sage.Accounting.Commercials","Sage.Accounting.SOP.SOPOrderReturnLine","Sage.Accounting.SOP.SOPOrderReturnLines","","","", null, null),

                //Order lines view
                new EntitySettings("SOPOrderItemInvoiceItemView", "Sage.Accounting.Commercials", "Sage.Accounting.SOP.Views.SOPOrderItemInvoiceItemView", "Sage.Accounting.SOP.Views.SOPOrderItemInvoiceItemViews", String.Empty, String.Empty, String.Empty, null, null),
                new EntitySettings("SOPOrderDespatchReceiptItemView", "Sage.Accounting.Commercials", "Sage.Accounting.SOP.Views.SOPOrderDespatchReceiptItemView", "Sage.Accounting.SOP.Views.SOPOrderDespatchReceiptItemViews", String.Empty, String.Empty, String.Empty, null, null),

                #endregion

                #region Project Costing

                new EntitySettings("Project", "Sage.Accounting.ProjectCosting", "Sage.Accounting.ProjectCosting.PCProject", "Sage.Accounting.ProjectCosting.PCProjects", "Sage.Accounting.ProjectCosting.PCProjectFactory", "Sage.Accounting.ProjectCosting.PCProjectsFactory", "Code", null, null),
                new EntitySettings("ProjectStatus", "Sage.Accounting.ProjectCosting", "Sage.Accounting.ProjectCosting.PCProjectStatus", "Sage.Accounting.ProjectCosting.PCProjectStatuses", "Sage.Accounting.ProjectCosting.PCProjectStatusFactory", "Sage.Accounting.ProjectCosting.PCProjectStatusesFactory", String.Empty, null, null),
                new EntitySettings("ProjectLevel", "Sage.Accounting.ProjectCosting", "Sage.Accounting.ProjectCosting.PCProjectLevel", "Sage.Accounting.ProjectCosting.PCProjectLevels", "Sage.Accounting.ProjectCosting.PCProjectLevelFactory", "Sage.Accounting.ProjectCosting.PCProjectLevelsFactory", String.Empty, null, null),
                new EntitySettings("ProjectContractView", "Sage.Accounting.ProjectCosting", "Sage.Accounting.ProjectCosting.Billing.Views.ProjectContractView", "Sage.Accounting.ProjectCosting.Billing.Views.ProjectContractViews", String.Empty, String.Empty,String.Empty, null, null),
                new EntitySettings("ProjectCostTransactionView", "Sage.Accounting.ProjectCosting", "Sage.Accounting.ProjectCosting.PCCostTransactionView", "Sage.Accounting.ProjectCosting.PCCostTransactionViews", String.Empty, String.Empty, String.Empty, null, null),
                new EntitySettings("ProjectRevenueTransactionView", "Sage.Accounting.ProjectCosting", "Sage.Accounting.ProjectCosting.PCRevenueTransactionView", "Sage.Accounting.ProjectCosting.PCRevenueTransactionViews", String.Empty, String.Empty, String.Empty, null, null),
                #endregion

                #region WorksOrder
                new EntitySettings("WorksOrder", "Sage.Manufacturing.Legacy.PersistentObjects", "Sage.Accounting.PersistentWorksOrder", "Sage.Accounting.PersistentWorksOrders", String.Empty, String.Empty, "", null, null),
                new EntitySettings("WorksOrderAllocIssue", "Sage.Manufacturing.Legacy.PersistentObjects", "Sage.Accounting.PersistentWorksOrderAllocIssue", "Sage.Accounting.PersistentWorksOrderAllocIssues", String.Empty, String.Empty, "", null, null),
                new EntitySettings("WorksOrderTracking", "Sage.Manufacturing.Legacy.PersistentObjects", "Sage.Accounting.PersistentWorksOrderTracking", "Sage.Accounting.PersistentWorksOrderTrackings", String.Empty, String.Empty, "", null, null),
                new EntitySettings("WorksOrderSalesOrder", "Sage.Manufacturing.Legacy.PersistentObjects", "Sage.Accounting.PersistentWorksOrderSalesOrder", "Sage.Accounting.PersistentWorksOrderSalesOrders", String.Empty, String.Empty, "", null, null),
                new EntitySettings("WorksOrderActualOpTime", "Sage.Manufacturing.Legacy.PersistentObjects", "Sage.Accounting.PersistentWorksOrderActualOpTime", "Sage.Accounting.PersistentWorksOrderActualOpTimes", String.Empty, String.Empty, "", null, null),
                #endregion

                #region Add'l Classes Added for 200 v20
                new EntitySettings("AnalysisCodeMapping", "Sage.Accounting.Common", "Sage.Accounting.Common.AnalysisCodeMapping", "Sage.Accounting.Common.AnalysisCodeMappingCollection", "Sage.Accounting.Common.Factories.AnalysisCodeMappingFactory", "Sage.Accounting.Common.Factories.AnalysisCodeMappingCollectionFactory","", null, null),
                new EntitySettings("AnalysisCode", "Sage.Accounting.Common", "Sage.Accounting.Common.AnalysisCode", "Sage.Accounting.Common.AnalysisCodeCollection", "Sage.Accounting.Common.Factories.AnalysisCodeFactory", "Sage.Accounting.Common.Factories.AnalysisCodeCollectionFactory","", null, null),
                new EntitySettings("AnalysisCodeValue", "Sage.Accounting.Common", "Sage.Accounting.Common.AnalysisCodeValue", "Sage.Accounting.Common.AnalysisCodeValueCollection", "Sage.Accounting.Common.Factories.AnalysisCodeValueFactory", "Sage.Accounting.Common.Factories.AnalysisCodeValueCollectionFactory","", null, null),
                #endregion


                new EntitySettings("SOPProductView", String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, null, null), //need for lookups in SOP module
                new EntitySettings("SOPHeldProductView", String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, null, null), //need for lookups in SOP module
                new EntitySettings("CustomerAgedBalance", String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, null, null),
                new EntitySettings("CustomerOverdueBalance", String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, null, null),
                new EntitySettings("CustProductView", String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, null, null),
                new EntitySettings("SupplierAgedBalance", String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, null, null),
                new EntitySettings("SupplierOverdueBalance", String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, null, null)
                                                 };
        /// <summary>
        /// Built like an EntityCache entry but kept outside that array, so
        /// FetchEntitySettings("NominalSpecification") throws and this instance is reachable only
        /// through this internal field, from within the same assembly. Its item and collection type
        /// names are the same string, as are its two factory names.
        /// </summary>
        internal static EntitySettings NominalSpecificationEntitySettings = new EntitySettings("NominalSpecification", "Sage.Accounting.Financials", "Sage.Accounting.Common.NominalSpecification", "Sage.Accounting.Common.NominalSpecification", "Sage.Accounting.Common.NominalSpecificationFactory", "Sage.Accounting.Common.NominalSpecificationFactory", String.Empty, null, null);
        /// <summary>
        /// Resolves an entity name to its EntitySettings by a linear scan of EntityCache using
        /// string ==, which is ordinal and case-sensitive: "Customer" matches but "customer"
        /// throws. It returns the instance held in the array, so a caller that edits its fields
        /// edits the registry. The last seven entries, such as "CustomerAgedBalance", set only
        /// Name; they are found and come back with empty type names and null lists. Example:
        /// "CustomerContact" yields ForeignObjects whose "Telephones" pair names
        /// "CustomerContactPhoneValue", and fetching that name returns an entry whose RenamedFields
        /// is CustomerContactValueRenamedFields.
        /// </summary>
        public static EntitySettings FetchEntitySettings(string entityType)
        {
            // Stays null unless the loop finds a match; the null test after the loop is what
            // separates found from not found.
            EntitySettings foundSettings = null;
            // Reads the static array directly and walks it from the start on every call, so the
            // cost grows with the number of entries and with how late the wanted name appears.
            foreach (EntitySettings settings in Settings.EntityCache)
            {
                // No entry has a null Name, so a null entityType never matches and falls through
                // to the exception below.
                if (settings.Name == entityType)
                {
                    // The break keeps the first match; an entry later in the array with the same
                    // name would never be returned.
                    foundSettings = settings;
                    break;
                }
            }
            // Reached for unknown names and also for null or differently cased input.
            if (foundSettings == null)
            {
                // string.Format writes a null argument as an empty string, so a null entityType
                // gives the message No entity type ''.
                string message = string.Format("No entity type '{0}'", entityType);
                // Throwing instead of returning null means this method never hands back a null
                // result, so callers need no null check on the return value.
                throw new ArgumentException(message);
            }
            return foundSettings;
        }
    }
    /// <summary>
    /// Plain description of one entity: its lookup name, where its types live, their full names, an
    /// optional sort and two optional lists. Fields are public and writable, and the constructor
    /// stores what it receives without checks, so null, empty and duplicate values are all kept as
    /// given.
    /// </summary>
    public class EntitySettings
    {

        /// <summary>
        /// Lookup key that FetchEntitySettings compares with ordinal, case-sensitive equality.
        /// </summary>
        public string Name;
        /// <summary>
        /// Assembly name only, e.g. "Sage.Accounting.Financials"; left empty in entries that carry
        /// nothing but a Name.
        /// </summary>
        public string Assembly;
        /// <summary>
        /// Full, namespaced name of the single-item type; several entries share one value, such as
        /// the three customer contact-value entries.
        /// </summary>
        public string TypeName;
        /// <summary>
        /// Full name of the collection type; for "BestPricePicker" and "NominalSpecification" it
        /// equals TypeName.
        /// </summary>
        public string CollectionTypeName;
        /// <summary>
        /// Full name of the item factory type, or empty, or null. Four sales and purchase ledger
        /// entries whose types sit in a Views namespace use null, while other entries without
        /// factories use empty strings, so code reading this field meets both forms.
        /// </summary>
        public string FactoryTypeName;
        /// <summary>
        /// Collection factory counterpart of FactoryTypeName, set to null or empty in the same
        /// entries.
        /// </summary>
        public string CollectionFactoryTypeName;
        /// <summary>
        /// One or more property names, comma-separated with a space when there are several, e.g.
        /// "Reference, CostCentreCode, DepartmentCode" for nominal codes. It holds "ItemDbKey" for
        /// the stock transaction entries and String.Empty or "" where no sort is given.
        /// </summary>
        public string DefaultSort;
        /// <summary>
        /// Null when the entity has no child-object map; otherwise one of the shared static arrays
        /// in Settings, not a private copy.
        /// </summary>
        public ForeignObject[] ForeignObjects;
        /// <summary>
        /// Null when no renames apply; otherwise a shared static array, so entries that point at
        /// the same array see each other's edits.
        /// </summary>
        public RenamedField[] RenamedFields;

        /// <summary>
        /// Arguments are stored exactly as received; seven of them are strings, so swapping two
        /// still compiles and silently mislabels the entry.
        /// </summary>
        public EntitySettings(string name, string assembly, string typeName, string collectionTypeName, string factoryTypeName, string collectionFactoryTypeName, string defaultSort, ForeignObject[] foreignObjects, RenamedField[] renamedFields)
        {

            Name = name;
            Assembly = assembly;
            TypeName = typeName;
            CollectionTypeName = collectionTypeName;
            FactoryTypeName = factoryTypeName;
            CollectionFactoryTypeName = collectionFactoryTypeName;
            DefaultSort = defaultSort;
            ForeignObjects = foreignObjects;
            RenamedFields = renamedFields;
        }
    }

    /// <summary>
    /// Links a property name on one entity to the Name of another EntityCache entry, which
    /// FetchEntitySettings can then resolve.
    /// </summary>
    public class ForeignObject
    {

        /// <summary>
        /// Name of the property on the owning entity, e.g. "MainAddress" or "Lines".
        /// </summary>
        public string PropertyName;
        /// <summary>
        /// An EntitySettings Name, not a type name: "CustomerAddress" is the EntityCache key, whose
        /// TypeName is the longer namespaced form. Every value used in Settings names an entry in
        /// EntityCache.
        /// </summary>
        public string EntityTypeName;

        /// <summary>
        /// Stores both strings unchecked; a name with no EntityCache entry is accepted here and
        /// only fails when it is passed to FetchEntitySettings.
        /// </summary>
        public ForeignObject(string propertyName, string entityTypeName)
        {

            this.PropertyName = propertyName;
            this.EntityTypeName = entityTypeName;

        }

    }

    /// <summary>
    /// Pairs a property name with a different field name, e.g. "ValueSubscriberNumber" with
    /// "ContactValueSubscriberNumber"; the class only holds the pair and does no renaming itself.
    /// </summary>
    public class RenamedField
    {
        /// <summary>
        /// Name as exposed on the entity's property side of the pair.
        /// </summary>
        public string PropertyName;
        /// <summary>
        /// Name on the other side of the pair; in the shown data it is either prefixed with
        /// "Contact" or differs only in letter case.
        /// </summary>
        public string FieldName;

        /// <summary>
        /// Like ForeignObject, accepts any strings, including null or two equal names, without
        /// checks.
        /// </summary>
        public RenamedField(string propertyName, string fieldName)
        {

            this.PropertyName = propertyName;
            this.FieldName = fieldName;

        }
    }
}
