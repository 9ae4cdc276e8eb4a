namespace QuaviTia.CYDEVIA.SLS.Wrapper.QuaviTia.SubscriptionLicenceService {
    using System;
    using System.ComponentModel;
    using System.Web.Services;
    using System.Web.Services.Description;
    using System.Web.Services.Protocols;
    using System.Xml.Serialization;

    /// <summary>
    /// SOAP 1.2 client of the licence service (document/literal, bare messages). Every request and
    /// response element, and the fault details the wrapper reads, are in the service's types
    /// namespace.
    /// </summary>
    [WebServiceBinding(Name="LicenceServiceSoap12", Namespace=LicenceServiceSoap12.TypesNamespace)]
    public partial class LicenceServiceSoap12 : SoapHttpClientProtocol {

        internal const string TypesNamespace = "http://licence.lic.cydevia.vendor.example/types";

        public LicenceServiceSoap12() {
            this.SoapVersion = SoapProtocolVersion.Soap12;
        }

        [SoapDocumentMethod("", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Bare)]
        [return: XmlElement("GetSessionIDResponse", Namespace=TypesNamespace)]
        public GetSessionIDResponse GetSessionID([XmlElement("GetSessionID", Namespace=TypesNamespace)] GetSessionID GetSessionID1) {
            object[] results = this.Invoke("GetSessionID", new object[] { GetSessionID1 });
            return ((GetSessionIDResponse)(results[0]));
        }

        [SoapDocumentMethod("", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Bare)]
        [return: XmlElement("CloseSessionResponse", Namespace=TypesNamespace)]
        public bool CloseSession([XmlElement("CloseSession", Namespace=TypesNamespace)] CloseSession CloseSession1) {
            object[] results = this.Invoke("CloseSession", new object[] { CloseSession1 });
            return ((bool)(results[0]));
        }

        [SoapDocumentMethod("", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Bare)]
        [return: XmlElement("GetCustomerEntitlementResponse", Namespace=TypesNamespace)]
        public GetCustomerEntitlementResponse GetCustomerEntitlement([XmlElement("GetCustomerEntitlement", Namespace=TypesNamespace)] GetCustomerEntitlement GetCustomerEntitlement1) {
            object[] results = this.Invoke("GetCustomerEntitlement", new object[] { GetCustomerEntitlement1 });
            return ((GetCustomerEntitlementResponse)(results[0]));
        }

        [SoapDocumentMethod("", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Bare)]
        [return: XmlElement("RegisterSoftwareInstallationResponse", Namespace=TypesNamespace)]
        public bool RegisterSoftwareInstallation([XmlElement("RegisterSoftwareInstallation", Namespace=TypesNamespace)] RegisterSoftwareInstallation RegisterSoftwareInstallation1) {
            object[] results = this.Invoke("RegisterSoftwareInstallation", new object[] { RegisterSoftwareInstallation1 });
            return ((bool)(results[0]));
        }

        [SoapDocumentMethod("", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Bare)]
        [return: XmlElement("UnregisterSoftwareInstallationResponse", Namespace=TypesNamespace)]
        public bool UnregisterSoftwareInstallation([XmlElement("UnregisterSoftwareInstallation", Namespace=TypesNamespace)] UnregisterSoftwareInstallation UnregisterSoftwareInstallation1) {
            object[] results = this.Invoke("UnregisterSoftwareInstallation", new object[] { UnregisterSoftwareInstallation1 });
            return ((bool)(results[0]));
        }

        [SoapDocumentMethod("", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Bare)]
        [return: XmlElement("GetSoftwareInstallationsResponse", Namespace=TypesNamespace)]
        public GetSoftwareInstallationsResponse GetSoftwareInstallations([XmlElement("GetSoftwareInstallations", Namespace=TypesNamespace)] GetSoftwareInstallations GetSoftwareInstallations1) {
            object[] results = this.Invoke("GetSoftwareInstallations", new object[] { GetSoftwareInstallations1 });
            return ((GetSoftwareInstallationsResponse)(results[0]));
        }

        [SoapDocumentMethod("", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Bare)]
        [return: XmlElement("NotifyLicenceInfringementResponse", Namespace=TypesNamespace)]
        public bool NotifyLicenceInfringement([XmlElement("NotifyLicenceInfringement", Namespace=TypesNamespace)] NotifyLicenceInfringement NotifyLicenceInfringement1) {
            object[] results = this.Invoke("NotifyLicenceInfringement", new object[] { NotifyLicenceInfringement1 });
            return ((bool)(results[0]));
        }

        [SoapDocumentMethod("", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Bare)]
        [return: XmlElement("RegisterCustomerAndSoftwareResponse", Namespace=TypesNamespace)]
        public RegisterCustomerAndSoftwareResponse RegisterCustomerAndSoftware([XmlElement("RegisterCustomerAndSoftware", Namespace=TypesNamespace)] RegisterCustomerAndSoftware RegisterCustomerAndSoftware1) {
            object[] results = this.Invoke("RegisterCustomerAndSoftware", new object[] { RegisterCustomerAndSoftware1 });
            return ((RegisterCustomerAndSoftwareResponse)(results[0]));
        }

        [SoapDocumentMethod("", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Bare)]
        [return: XmlElement("RegisterSoftwareResponse", Namespace=TypesNamespace)]
        public RegisterSoftwareResponse RegisterSoftware([XmlElement("RegisterSoftware", Namespace=TypesNamespace)] RegisterSoftware RegisterSoftware1) {
            object[] results = this.Invoke("RegisterSoftware", new object[] { RegisterSoftware1 });
            return ((RegisterSoftwareResponse)(results[0]));
        }
    }

    [XmlType(Namespace=LicenceServiceSoap12.TypesNamespace)]
    public partial class Property {
        public string Name { get; set; }
        public string Value { get; set; }
    }

    [XmlType(AnonymousType=true, Namespace=LicenceServiceSoap12.TypesNamespace)]
    public partial class GetSessionID {
        public string Locale { get; set; }
        public string SourceID { get; set; }
        public string SourceVersion { get; set; }
        public string CustomerID { get; set; }
        public string SerialNumber { get; set; }
        [XmlElement("AdditionalInfo")]
        public Property[] AdditionalInfo { get; set; }
        public DateTime ClientDateTime { get; set; }
    }

    [XmlType(AnonymousType=true, Namespace=LicenceServiceSoap12.TypesNamespace)]
    public partial class GetSessionIDResponse {
        public string SessionID { get; set; }
    }

    [XmlType(AnonymousType=true, Namespace=LicenceServiceSoap12.TypesNamespace)]
    public partial class CloseSession {
        public string SessionID { get; set; }
    }

    [XmlType(AnonymousType=true, Namespace=LicenceServiceSoap12.TypesNamespace)]
    public partial class GetCustomerEntitlement {
        public string SessionID { get; set; }
        public string HardwareSignature { get; set; }
        [XmlElement("Properties")]
        public Property[] Properties { get; set; }
    }

    /// <summary>
    /// SignedEntitlements is the signed entitlement document, base64-encoded.
    /// </summary>
    [XmlType(AnonymousType=true, Namespace=LicenceServiceSoap12.TypesNamespace)]
    public partial class GetCustomerEntitlementResponse {
        public string SignedEntitlements { get; set; }
    }

    [XmlType(AnonymousType=true, Namespace=LicenceServiceSoap12.TypesNamespace)]
    public partial class RegisterSoftwareInstallation {
        public string SessionID { get; set; }
        public DateTime RegistrationDate { get; set; }
        public string SerialNumber { get; set; }
        public string SoftwareID { get; set; }
        public string VersionID { get; set; }
        public string HardwareSignature { get; set; }
        [XmlElement("Properties")]
        public Property[] Properties { get; set; }
    }

    [XmlType(AnonymousType=true, Namespace=LicenceServiceSoap12.TypesNamespace)]
    public partial class UnregisterSoftwareInstallation {
        public string SessionID { get; set; }
        public string SerialNumber { get; set; }
        public string SoftwareID { get; set; }
        public string VersionID { get; set; }
        public string HardwareSignature { get; set; }
        [XmlElement("Properties")]
        public Property[] Properties { get; set; }
    }

    [XmlType(AnonymousType=true, Namespace=LicenceServiceSoap12.TypesNamespace)]
    public partial class GetSoftwareInstallations {
        public string SessionID { get; set; }
        public string SerialNumber { get; set; }
        public string SoftwareID { get; set; }
        public string VersionID { get; set; }
    }

    /// <summary>
    /// SignedSoftwareInstallations is the signed installations document, base64-encoded.
    /// </summary>
    [XmlType(AnonymousType=true, Namespace=LicenceServiceSoap12.TypesNamespace)]
    public partial class GetSoftwareInstallationsResponse {
        public string SignedSoftwareInstallations { get; set; }
    }

    [XmlType(AnonymousType=true, Namespace=LicenceServiceSoap12.TypesNamespace)]
    public partial class NotifyLicenceInfringement {
        public string SessionID { get; set; }
        public string SerialNumber { get; set; }
        public string SoftwareID { get; set; }
        public string VersionID { get; set; }
        public string HardwareSignature { get; set; }
        public string InfringementCode { get; set; }
        public string InfringementDetails { get; set; }
        [XmlElement("Properties")]
        public Property[] Properties { get; set; }
    }

    // The wrapper does not support the two registration operations; their messages are named by
    // the proxy interface only.
    [XmlType(AnonymousType=true, Namespace=LicenceServiceSoap12.TypesNamespace)]
    public partial class RegisterCustomerAndSoftware {
    }

    [XmlType(AnonymousType=true, Namespace=LicenceServiceSoap12.TypesNamespace)]
    public partial class RegisterCustomerAndSoftwareResponse {
    }

    [XmlType(AnonymousType=true, Namespace=LicenceServiceSoap12.TypesNamespace)]
    public partial class RegisterSoftware {
    }

    [XmlType(AnonymousType=true, Namespace=LicenceServiceSoap12.TypesNamespace)]
    public partial class RegisterSoftwareResponse {
    }

    public partial class GetCustomerCompletedEventArgs : AsyncCompletedEventArgs {
        internal GetCustomerCompletedEventArgs(Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
        }
    }

    public partial class CloseSessionCompletedEventArgs : AsyncCompletedEventArgs {
        internal CloseSessionCompletedEventArgs(Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
        }
    }
}
