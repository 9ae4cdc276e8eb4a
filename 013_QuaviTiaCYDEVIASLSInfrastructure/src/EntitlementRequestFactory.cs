/*
 * Builds the signed XML request used to ask for an entitlement. BuildEntitlementRequest first
 * checks that the customer, software and device values and the configured source values are
 * present. It then loads a fixed template, fills its elements from the three descriptors and the
 * settings captured in the constructor, and finally signs the root and appends an XML-DSIG
 * Signature element. The order is validate, populate, then sign, because the digest covers the
 * filled-in values. Failures do not throw to the caller; they come back through the out Error, and
 * the returned document may be empty.
 */
using log4net;
using QuaviTia.CYDEVIA.SLS.Core;
using System;
using System.IO;
using System.Reflection;
using System.Security.Cryptography;
using System.Security.Cryptography.Xml;
using System.Security.Cryptography.X509Certificates;
using System.Xml;

namespace QuaviTia.CYDEVIA.SLS.Infrastructure
{
    /*
     * Factory is responsible for assembling all of the ingredients for an Entitlement Request.
     *
     * Takes an XML template and populates the relevant elements
     */
    internal class EntitlementRequestFactory : IEntitlementRequestFactory
    {
        private static readonly ILog _log = LogManager.GetLogger(typeof(EntitlementRequestFactory));

        /// <summary>
        /// Every element the request can carry is present here, empty. PopulateDataValues fills the
        /// mandatory ones and removes SerialNumber and Locale when they have no value, so element
        /// order in the output follows this template.
        /// </summary>
        private const string XML_TEMPLATE = "<?xml version='1.0' encoding='UTF-8'?><SignedEntitlementRequest><EntitlementRequest><SerialNumber/><CustomerID/><SourceID/><SourceVersion/><Locale/><ClientDateTime/><HardwareSignature/><SoftwareID/><VersionID/></EntitlementRequest></SignedEntitlementRequest>";

        private const string XPATH_ROOT_ELEMENT             = "/SignedEntitlementRequest";
        /// <summary>
        /// The child paths below are relative (./) and are evaluated against the EntitlementRequest
        /// node that this path selects.
        /// </summary>
        private const string XPATH_ENTITLEMENT_REQUEST      = "/SignedEntitlementRequest/EntitlementRequest";
        private const string XPATH_SERIAL_NUMBER            = "./SerialNumber";
        private const string XPATH_CUSTOMER_ID              = "./CustomerID";
        private const string XPATH_SOURCE_ID                = "./SourceID";
        private const string XPATH_SOURCE_VERSION           = "./SourceVersion";
        private const string XPATH_LOCALE                   = "./Locale";
        private const string XPATH_CLIENT_DATETIME          = "./ClientDateTime";
        private const string XPATH_HARDWARE_SIGNATURE       = "./HardwareSignature";
        private const string XPATH_SOFTWARE_ID              = "./SoftwareID";
        private const string XPATH_VERSION_ID               = "./VersionID";
        /// <summary>
        /// The format is day, month, four-digit year, then 24-hour time with seconds. ToString is
        /// called without a provider, so "/" and ":" are the current culture's date and time
        /// separators.
        /// </summary>
        private const string DATE_TIME_FORMAT               = "dd/MM/yyyy HH:mm:ss";

        /// <summary>
        /// These are copied from the config once, at construction, so later changes to the config
        /// object are not seen by this factory.
        /// </summary>
        private string _sourceID;
        private string _sourceVersion;
        private string _locale;
        /// <summary>
        /// Supplies the certificate whose private key signs the request in AttachSignature.
        /// </summary>
        private ICertificateService _certificateService;

        public EntitlementRequestFactory(ISLSConfig config, ICertificateService certificateService)
        {
            string _current_method = "Constructor";
            _log.Debug(string.Format("Entering {0}", _current_method));

            // save config for later
            _locale = config.Locale;
            _sourceID = config.SourceID;
            _sourceVersion = config.SourceVersion;
            _certificateService = certificateService;

            _log.Debug(string.Format("Leaving  {0}", _current_method));
        }

        /// <summary>
        /// A document is returned in every case: the signed request on success, or an unusable
        /// document when validation fails or anything throws, with error saying why. Callers must
        /// check error rather than the return value to know whether building succeeded.
        /// </summary>
        public XmlDocument BuildEntitlementRequest(CustomerDescriptor customerDescriptor, SoftwareDescriptor softwareDescriptor, DeviceDescriptor deviceDescriptor, out Error error)
        {
            string _current_method = "BuildEntitlementRequest";
            _log.Debug(string.Format("Entering {0}", _current_method));

            XmlDocument xmlRequest = new XmlDocument();
            error = null;

            try
            {
                // On failure ValidateParameters has already set error to code 206, and the
                // template is never loaded, so the returned document has no root element.
                if (ValidateParameters(customerDescriptor, softwareDescriptor, deviceDescriptor, out error))
                {
                    // load our template XML
                    xmlRequest.PreserveWhitespace = true;  // required for signing XMLDocuments with XMLDSIG
                    xmlRequest.LoadXml(XML_TEMPLATE);

                    PopulateDataValues(customerDescriptor, softwareDescriptor, deviceDescriptor, xmlRequest);

                    AttachSignature(xmlRequest);
                }
            }
            catch (Exception ex)
            {
                // Any exception is turned into error code 999. This includes a null descriptor
                // dereferenced during validation and a signing failure. If it happens after
                // LoadXml, the returned document may hold a partly filled, unsigned request.
                _log.Error(string.Format("{0} - Caught exception: ", _current_method), ex);
                error = new Error();
                error.Code = 999;
                error.Name = ex.Message;
                error.Description = string.Format("Error creating SignedEntitlementRequest XML document: {0}", ex.Message);
            }

            _log.Debug(string.Format("Leaving  {0}", _current_method));

            return xmlRequest;
        }

        /// <summary>
        /// Checks the required values in a fixed order and reports only the first one missing. For
        /// example, an empty customer ID together with an empty hardware signature yields just
        /// "Customer ID". Null and empty strings both count as missing. SerialNumber and Locale are
        /// not checked because they are optional. The descriptors themselves must be non-null, or
        /// the property access throws.
        /// </summary>
        private bool ValidateParameters(CustomerDescriptor customerDescriptor, SoftwareDescriptor softwareDescriptor, DeviceDescriptor deviceDescriptor, out Error error)
        {
            string _current_method = "ValidateParameters";
            _log.Debug(string.Format("Entering {0}", _current_method));

            bool valid = false;
            error = null;
            string missing = string.Empty;

            if (string.IsNullOrEmpty(customerDescriptor.CustomerIdentifier))
            {
                missing = "Customer ID";
            }
            else if (string.IsNullOrEmpty(softwareDescriptor.ProductIdentifier))
            {
                missing = "Product Identifier";
            }
            else if (string.IsNullOrEmpty(softwareDescriptor.VersionNumber))
            {
                missing = "Product Version";
            }
            else if (string.IsNullOrEmpty(_sourceID))
            {
                missing = "Source ID";
            }
            else if (string.IsNullOrEmpty(_sourceVersion))
            {
                missing = "Source Version";
            }
            else if (string.IsNullOrEmpty(deviceDescriptor.HardwareSignature))
            {
                missing = "Hardware Signature";
            }
            else
            {
                valid = true;
            }

            if (!valid)
            {
                _log.Error(string.Format("{0} - Missing parameter: {1} is required", _current_method, missing));
                error = new Error();
                // Every missing field gets the same code and name; only Description says which
                // field it was.
                error.Code = 206;
                error.Name = "Insufficient Software Details Error";
                error.Description = string.Format("Missing parameter: {0} is required.", missing);
            }

            _log.Debug(string.Format("Leaving  {0}. Return value = {1}", _current_method, valid));

            return valid;
        }

        /// <summary>
        /// Writes each value into its template element through a relative XPath. Each path matches
        /// an element in XML_TEMPLATE, so the selected node exists as long as the template and the
        /// XPATH constants are kept in step.
        /// </summary>
        private void PopulateDataValues(CustomerDescriptor customerDescriptor, SoftwareDescriptor softwareDescriptor, DeviceDescriptor deviceDescriptor, XmlDocument xmlRequest)
        {
            string _current_method = "PopulateDataValues";
            _log.Debug(string.Format("Entering {0}", _current_method));

            XmlNode node = null;

            // create the EntitlementRequest
            XmlNode xmlEntitlementRequestNode = xmlRequest.SelectSingleNode(XPATH_ENTITLEMENT_REQUEST);

            // mandatory values
            node = xmlEntitlementRequestNode.SelectSingleNode(XPATH_CUSTOMER_ID);
            node.InnerText = customerDescriptor.CustomerIdentifier;
            _log.Debug(string.Format("{0} - {1,-18} = {2}", _current_method, "Customer ID", customerDescriptor.CustomerIdentifier));

            node = xmlEntitlementRequestNode.SelectSingleNode(XPATH_SOFTWARE_ID);
            node.InnerText = softwareDescriptor.ProductIdentifier;
            _log.Debug(string.Format("{0} - {1,-18} = {2}", _current_method, "Software ID", softwareDescriptor.ProductIdentifier));

            node = xmlEntitlementRequestNode.SelectSingleNode(XPATH_VERSION_ID);
            node.InnerText = softwareDescriptor.VersionNumber;
            _log.Debug(string.Format("{0} - {1,-18} = {2}", _current_method, "Software Version", softwareDescriptor.VersionNumber));

            node = xmlEntitlementRequestNode.SelectSingleNode(XPATH_SOURCE_ID);
            node.InnerText = _sourceID;
            _log.Debug(string.Format("{0} - {1,-18} = {2}", _current_method, "Source ID", _sourceID));

            node = xmlEntitlementRequestNode.SelectSingleNode(XPATH_SOURCE_VERSION);
            node.InnerText = _sourceVersion;
            _log.Debug(string.Format("{0} - {1,-18} = {2}", _current_method, "Source Version", _sourceVersion));

            node = xmlEntitlementRequestNode.SelectSingleNode(XPATH_HARDWARE_SIGNATURE);
            node.InnerText = deviceDescriptor.HardwareSignature;
            _log.Debug(string.Format("{0} - {1,-18} = {2}", _current_method, "Hardware Signature", deviceDescriptor.HardwareSignature));

            node = xmlEntitlementRequestNode.SelectSingleNode(XPATH_CLIENT_DATETIME);
            // Uses the local clock and time zone at the moment of building; no offset is written,
            // so the receiver cannot tell which zone the value is in.
            node.InnerText = DateTime.Now.ToString(DATE_TIME_FORMAT);
            _log.Debug(string.Format("{0} - {1,-18} = {2}", _current_method, "Date/Time", node.InnerText));

            // optional values
            node = xmlEntitlementRequestNode.SelectSingleNode(XPATH_SERIAL_NUMBER);
            if (!string.IsNullOrEmpty(softwareDescriptor.SerialNumber))
            {
                node.InnerText = softwareDescriptor.SerialNumber;
                _log.Debug(string.Format("{0} - {1,-18} = {2}", _current_method, "Serial Number", softwareDescriptor.SerialNumber));
            }
            else
            {
                // An absent serial number removes the element instead of leaving it empty, so the
                // request carries no SerialNumber at all.
                node.ParentNode.RemoveChild(node);
            }

            node = xmlEntitlementRequestNode.SelectSingleNode(XPATH_LOCALE);
            if (!string.IsNullOrEmpty(_locale))
            {
                node.InnerText = _locale;
                _log.Debug(string.Format("{0} - {1,-18} = {2}", _current_method, "Locale", _locale));
            }
            else
            {
                // The same rule applies to Locale, which comes from the config rather than from
                // the descriptors.
                node.ParentNode.RemoveChild(node);
            }

            _log.Debug(string.Format("Leaving  {0}", _current_method));
        }

        /// <summary>
        /// Signs a canonicalised copy of the document with the certificate's private key and
        /// appends the resulting Signature element to the root of the original document. The empty
        /// reference URI means the whole document. The enveloped-signature transform leaves the
        /// Signature element out of the digest, so adding it afterwards keeps the signature
        /// verifiable.
        /// </summary>
        private void AttachSignature(XmlDocument xmlRequest)
        {
            string _current_method = "AttachSignature";
            _log.Debug(string.Format("Entering {0}", _current_method));

            XmlElement xmlSignedEntitlementRequestElement = xmlRequest.SelectSingleNode(XPATH_ROOT_ELEMENT) as XmlElement;

            // XML canonicalisation
            string xmlSignedEntitlementRequestElementString = xmlSignedEntitlementRequestElement.OuterXml;
            // The root is reparsed and run through inclusive C14N so the signed copy has the
            // canonical form a verifier will produce. The transform's output stream is read back
            // as a string and loaded into docToSign.
            XmlDocument doc = new XmlDocument();
            doc.LoadXml(xmlSignedEntitlementRequestElementString);
            XmlDsigC14NTransform xmlTransform = new XmlDsigC14NTransform();
            xmlTransform.LoadInput(doc);
            Stream stream = (Stream)xmlTransform.GetOutput();
            StreamReader reader = new StreamReader(stream);
            string contentToSign = reader.ReadToEnd();
            XmlDocument docToSign = new XmlDocument();
            docToSign.LoadXml(contentToSign);

            // set up the SignedXML object
            SignedXml signedXml = new SignedXml(docToSign);

            X509Certificate2 certToSign = _certificateService.GetSSLCertificate();
            // A private key of another type makes this cast throw InvalidCastException. A
            // certificate without a private key leaves SigningKey null, and ComputeSignature then
            // fails. Either way BuildEntitlementRequest reports code 999.
            RSACryptoServiceProvider key = (RSACryptoServiceProvider)certToSign.PrivateKey;
            signedXml.SigningKey = key;

            Reference reference = new Reference();
            reference.Uri = "";
            XmlDsigEnvelopedSignatureTransform envelope = new XmlDsigEnvelopedSignatureTransform();
            reference.AddTransform(envelope); // Adding the transform to the reference

            signedXml.AddReference(reference);

            // create a data object to hold the public key information for the defined X509 certificate
            KeyInfo keyInfo = new KeyInfo();
            // Embeds the certificate in KeyInfo so a verifier can take the public key from the
            // request itself.
            keyInfo.AddClause(new KeyInfoX509Data(certToSign));
            signedXml.KeyInfo = keyInfo;

            // calculate the XML signature of data.
            signedXml.ComputeSignature();
            XmlElement xmlDigitalSignature = signedXml.GetXml();
            // ImportNode is needed because the signature element belongs to docToSign. Appending
            // it under the root places it after EntitlementRequest, which is the enveloped layout
            // the reference expects.
            xmlRequest.DocumentElement.AppendChild(xmlRequest.ImportNode(xmlDigitalSignature, true)); // Adding the signature to the XML

            _log.Debug(string.Format("Leaving  {0}", _current_method));
        }
    }
}
