using log4net;
using QuaviTia.CYDEVIA.SLS.Core;
using System;
using System.Collections.Generic;
using System.Xml;

namespace QuaviTia.CYDEVIA.SLS.Infrastructure
{
    /// <summary>
    /// Provides facilities for generating various entitlement structure for
    /// the vocabulary defined in the ISN Specification 002.4.
    /// </summary>
    internal class EntitlementFactory : IEntitlementFactory
    {
        /// <summary>
        /// Log4Net Logger.
        /// </summary>
        private static readonly ILog _log = LogManager.GetLogger(typeof(EntitlementFactory));

        /// <summary>
        /// Xpath used to select the root node of the SignedEntitlement XML model.
        /// </summary>
        private const string XPATH_ENTITLEMENT = "/SignedEntitlement/Entitlement";

        /// <summary>
        /// Xpath used to select the serialnumber XML node.
        /// </summary>
        private const string XPATH_SERIAL = "/SignedEntitlement/Entitlement/Software/SoftwareSerialNumber";

        /// <summary>
        /// Xpath used to select the customer identifier XML node.
        /// </summary>
        private const string XPATH_CUSTOMER = "/SignedEntitlement/Entitlement/CustomerIdentifier";

        /// <summary>
        /// Xpath used to select the root property node of the SignedEntitlement XML model.
        /// </summary>
        private const string XPATH_PROPERTIES = "./Property";

        /// <summary>
        /// XML element name of the entitlement's 'CustomerIdentifier' element.
        /// </summary>
        private const string ELEMENT_CUSTOMER = "CustomerIdentifier";

        /// <summary>
        /// XML element name of the entitlement's 'IssuedDate' element.
        /// </summary>
        private const string ELEMENT_ISSUED_DATE = "IssuedDate";

        /// <summary>
        /// XML element name of the entitlement's 'ExpiryDate' element.
        /// </summary>
        private const string ELEMENT_EXPIRY_DATE = "ExpiryDate";

        /// <summary>
        /// XML element name of the entitlement's 'HardwareSignature' element.
        /// </summary>
        private const string ELEMENT_HARDWARE_SIG = "HardwareSignature";

        /// <summary>
        /// XML element name of the entitlement's 'Name' element.
        /// </summary>
        private const string ELEMENT_NAME = "Name";

        /// <summary>
        /// XML element name of the entitlement's 'Value' element.
        /// </summary>
        private const string ELEMENT_VALUE = "Value";

        /// <summary>
        /// Factory method for creating an SLSEntitlement object from an XmlDocument representation.
        /// </summary>
        /// <param name="xmlDocument">The XML representation of an entitlement document.</param>
        /// <returns>An instance of SLSEntitlement.</returns>   
        public SLSEntitlement ToEntitlement(XmlDocument xmlDocument)
        {
            string meth = "ToEntitlement";
            _log.Debug(string.Format("Entering {0}", meth));
            SLSEntitlement entitlement = null;

            // Returns null when there is no /SignedEntitlement/Entitlement, so callers must check
            // for it.
            XmlNode xmlEntitlementNode = xmlDocument.SelectSingleNode(XPATH_ENTITLEMENT);
            if (xmlEntitlementNode != null)
            {
                entitlement = GetEntitlementSummary(xmlEntitlementNode);

                // Extract List of software from document.
                SoftwareFactory softwareFactory = new SoftwareFactory();
                // SoftwareFactory reads from the document root by absolute paths, so it sees the
                // same Entitlement element as the summary above.
                entitlement.Software = softwareFactory.ToSoftware(xmlDocument);

                XmlNodeList xmllstProperties = xmlEntitlementNode.SelectNodes(XPATH_PROPERTIES);
                foreach (XmlNode xmlProperty in xmllstProperties)
                {
                    SLSProperty property = new SLSProperty();
                    // A Property without a Name or Value child throws a NullReferenceException
                    // that is not caught here.
                    property.Name = xmlProperty.SelectSingleNode(ELEMENT_NAME).InnerText;
                    property.Value = xmlProperty.SelectSingleNode(ELEMENT_VALUE).InnerText;
                    entitlement.Properties.Add(property);
                }
                _log.Info(String.Format("{0} - Parsed XML document into an SLSEntitlement object containing {1} SLSSoftware objects", meth, entitlement.Software.Count));
            }
            else
            {
                _log.Warn(string.Format("{0} - No {1} element in entitlement XML", meth, XPATH_ENTITLEMENT));
            }
            _log.Debug(string.Format("Leaving  {0}", meth));
            return entitlement;

        }

        /// <summary>
        /// Factory method for creating an SLSEntitlement object from an XmlDocument representation.
        /// </summary>
        /// <param name="xmlDocument">The XML representation of an entitlement document.</param>
        /// <returns>An instance of SLSEntitlement.</returns>   
        public SLSEntitlement ToEntitlementSummary(XmlDocument xmlDocument)
        {
            string meth = "ToEntitlementSummary";
            _log.Debug(string.Format("Entering {0}", meth));
            XmlNode xmlEntitlementNode = xmlDocument.SelectSingleNode(XPATH_ENTITLEMENT);
            // Unlike ToEntitlement, a missing entitlement node is not checked here. The summary
            // method catches the resulting exception and returns an SLSEntitlement with default
            // fields.
            SLSEntitlement entitlement = GetEntitlementSummary(xmlEntitlementNode);
            _log.Debug(string.Format("Leaving  {0}", meth));
            return entitlement;
        }

        /// <summary>
        /// Gets the serial number(s) from an entitlement.
        /// 
        /// Searching for all instances of the element 'SoftwareSerialNumber'.
        /// </summary>
        /// <param name="entitlementPath">the path to the entitlement</param>
        public List<string> GetSerialNumbersFromEntitlement(string entitlementPath)
        {
            string meth = "GetSerialNumbersFromEntitlement";
            _log.Debug(string.Format("Entering {0}", meth));
            List<string> lstSerialNumbers = new List<string>();
            try
            {
                XmlDocument xmlDoc = new XmlDocument();
                xmlDoc.XmlResolver = null;
                // Any load or parse failure is logged and yields an empty list, never an
                // exception.
                xmlDoc.Load(entitlementPath);
                XmlNodeList xmlSerialNodelist = xmlDoc.SelectNodes(XPATH_SERIAL);
                foreach (XmlNode xmlItem in xmlSerialNodelist)
                {
                    lstSerialNumbers.Add(xmlItem.InnerText);
                }
            }
            catch (Exception ex)
            {
                _log.Error(string.Format("{0} - Caught exception: ", meth), ex);
            }
            _log.Debug(string.Format("Leaving  {0}. Returning {1} serial numbers", meth, lstSerialNumbers.Count));
            // a valid entitlement contains at least one serial number
            return lstSerialNumbers;
        }

        /// <summary>
        /// Gets the Customer ID from an entitlement file.
        /// 
        /// Searching for the element 'CustomerIdentifier'.
        /// </summary>
        /// <param name="entitlementPath">the path to the entitlement</param>
        public string GetCustomerIDFromEntitlementFile(string entitlementPath)
        {
            string meth = "GetCustomerIDFromEntitlementFile";
            _log.Debug(string.Format("Entering {0}", meth));
            // Returns an empty string both when the file fails to load and when the element is
            // absent.
            string custID = string.Empty;
            try
            {
                XmlDocument xmlDoc = new XmlDocument();
                xmlDoc.XmlResolver = null;
                xmlDoc.Load(entitlementPath);
                XmlNode xmlCustomerIdNode = xmlDoc.SelectSingleNode(XPATH_CUSTOMER);
                if (xmlCustomerIdNode != null)
                {
                    custID = xmlCustomerIdNode.InnerText;
                }
                else
                {
                    _log.Warn(string.Format("{0} - No {1} element in entitlement XML", meth, XPATH_CUSTOMER));
                }
            }
            catch (Exception ex)
            {
                _log.Error(string.Format("{0} - Caught exception: ", meth), ex);
            }
            _log.Debug(string.Format("Leaving  {0}. CustomerID = {1}", meth, custID));
            return custID;
        }

        /// <summary>
        /// Gets the Customer ID from an entitlement XML string.
        /// 
        /// Searching for the element 'CustomerIdentifier'.
        /// </summary>
        /// <param name="xmlEntitlement">the XML entitlement as a string</param>
        public string GetCustomerIDFromEntitlement(string xmlEntitlement)
        {
            string meth = "GetCustomerIDFromEntitlement";
            _log.Debug(string.Format("Entering {0}", meth));
            string custID = string.Empty;
            try
            {
                XmlDocument xmlDoc = new XmlDocument();
                xmlDoc.XmlResolver = null;
                xmlDoc.LoadXml(xmlEntitlement);
                XmlNode xmlCustomerIdNode = xmlDoc.SelectSingleNode(XPATH_CUSTOMER);
                if (xmlCustomerIdNode != null)
                {
                    custID = xmlCustomerIdNode.InnerText;
                }
                else
                {
                    _log.Warn(string.Format("{0} - No {1} element in entitlement XML", meth, XPATH_CUSTOMER));
                }
            }
            catch (Exception ex)
            {
                _log.Error(string.Format("{0} - Caught exception: ", meth), ex);
            }
            _log.Debug(string.Format("Leaving  {0}. CustomerID = {1}", meth, custID));
            return custID;
        }

        #region Private methods

        /// <summary>
        /// Factory method for extracting summary data from an entitlement document.
        /// </summary>
        /// <param name="entitlementNode">An XML representation of the entitlement node.</param>
        /// <returns>An instance of an SLSEntitlement, minus software.</returns>   
        private SLSEntitlement GetEntitlementSummary(XmlNode entitlementNode)
        {
            string meth = "GetEntitlementSummary";
            _log.Debug(string.Format("Entering {0}", meth));

            SLSEntitlement entitlement = new SLSEntitlement();

            try
            {
                // Fields are set in order inside one try. The first missing element or unparseable
                // date leaves it and all later fields at their defaults. ExpiryDate left at
                // DateTime.MinValue then reads as expired.
                entitlement.CustomerIdentifier = entitlementNode.SelectSingleNode(ELEMENT_CUSTOMER).InnerText;
                // Convert.ToDateTime uses the current culture, so the same date text can parse
                // differently, or fail, on machines with different regional settings.
                entitlement.IssuedDate = Convert.ToDateTime(entitlementNode.SelectSingleNode(ELEMENT_ISSUED_DATE).InnerText);
                entitlement.ExpiryDate = Convert.ToDateTime(entitlementNode.SelectSingleNode(ELEMENT_EXPIRY_DATE).InnerText);
                entitlement.HardwareSignature = entitlementNode.SelectSingleNode(ELEMENT_HARDWARE_SIG).InnerText;
            }
            catch (Exception ex)
            {
                _log.Error(string.Format("{0} - Caught exception: ", meth), ex);
            }

            _log.Debug(string.Format("Leaving  {0}", meth));
            return entitlement;
        }
        #endregion Private methods
    }
}
