namespace QuaviTia.CYDEVIA.SLS.Wrapper {
    internal interface ISubscriptionLicenceServiceProxy {
        
        QuaviTia.SubscriptionLicenceService.GetSessionIDResponse GetSessionID(QuaviTia.SubscriptionLicenceService.GetSessionID GetSessionID1);

        bool CloseSession(QuaviTia.SubscriptionLicenceService.CloseSession CloseSession1);

        QuaviTia.SubscriptionLicenceService.GetCustomerEntitlementResponse GetCustomerEntitlement(QuaviTia.SubscriptionLicenceService.GetCustomerEntitlement GetCustomerEntitlement1);

        bool RegisterSoftwareInstallation(QuaviTia.SubscriptionLicenceService.RegisterSoftwareInstallation RegisterSoftwareInstallation1);

        bool UnregisterSoftwareInstallation(QuaviTia.SubscriptionLicenceService.UnregisterSoftwareInstallation UnregisterSoftwareInstallation1);

        QuaviTia.SubscriptionLicenceService.GetSoftwareInstallationsResponse GetSoftwareInstallations(QuaviTia.SubscriptionLicenceService.GetSoftwareInstallations GetSoftwareInstallations1);

        bool NotifyLicenceInfringement(QuaviTia.SubscriptionLicenceService.NotifyLicenceInfringement NotifyLicenceInfringement1);

        QuaviTia.SubscriptionLicenceService.RegisterCustomerAndSoftwareResponse RegisterCustomerAndSoftware(QuaviTia.SubscriptionLicenceService.RegisterCustomerAndSoftware RegisterCustomerAndSoftware1);

        QuaviTia.SubscriptionLicenceService.RegisterSoftwareResponse RegisterSoftware(QuaviTia.SubscriptionLicenceService.RegisterSoftware RegisterSoftware1);
    }
    
    internal interface ISubscriptionLicenceServiceProxyFactory {
        
        SubscriptionLicenceServiceProxy CreateSubscriptionLicenceServiceProxy();
    }
}

namespace QuaviTia.CYDEVIA.SLS.Wrapper.QuaviTia.SubscriptionLicenceService {
    using System.Xml.Serialization;
    using System;
    using System.Web.Services.Protocols;
    using System.Web.Services;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")]
    public delegate void GetCustomerCompletedEventHandler(object sender, GetCustomerCompletedEventArgs e);
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")]
    public delegate void CloseSessionCompletedEventHandler(object sender, CloseSessionCompletedEventArgs e);

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.233")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://licence.lic.cydevia.sage.com/types")]
    public enum CustomerRelationship {
        
        Unknown,
        
        Customer,
        
        Accountant,
        
        [System.Xml.Serialization.XmlEnumAttribute("IndependantConsultant ")]
        IndependantConsultant,
        
        Reseller,
        
        Partner,
    }
}
