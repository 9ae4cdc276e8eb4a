using log4net;
using QuaviTia.CYDEVIA.SLS.Core;
using System;
using System.Collections.Generic;
using System.Xml;


namespace QuaviTia.CYDEVIA.SLS.Infrastructure
{
    /// <summary>
    /// Provides facilities for generating software structures based on an entitlement document.
    /// </summary>
    internal class SoftwareFactory : ISoftwareFactory
    {
        /// <summary>
        /// Log4Net Logger.
        /// </summary>
        private static readonly ILog _log = LogManager.GetLogger(typeof(SoftwareFactory));

        /// <summary>
        /// Factory method for populating a list of ISLSSoftware from an XmlDocument representation
        /// of an entitlement document.
        /// 
        /// Creates one ISLSSoftware per Software element found in the XML document
        /// and any nested Software elements.
        /// </summary>
        /// <param name="xmlEntitlement">The XML representation of an entitlement document.</param>
        /// <returns>A list of type ISLSSoftware.</returns>  
        public List<ISLSSoftware> ToSoftware(XmlDocument xmlEntitlement)
        {
            string meth = "ToSoftware";
            _log.Debug(string.Format("Entering {0}", meth));
            List<ISLSSoftware> lstSoftwareItems = null;
            // Every lookup below uses absolute XPaths, so the result does not depend on which node
            // is the context.
            XmlNode xmlEntitlementNode = xmlEntitlement.DocumentElement;
            // A missing CustomerIdentifier or ExpiryDate throws a NullReferenceException. This
            // method does not catch it, so the exception reaches the caller.
            string customerId = xmlEntitlementNode.SelectSingleNode("/SignedEntitlement/Entitlement/CustomerIdentifier").InnerText;
            DateTime entitlementExpiryDate = Convert.ToDateTime(xmlEntitlementNode.SelectSingleNode("/SignedEntitlement/Entitlement/ExpiryDate").InnerText);
            lstSoftwareItems = GetSoftware(xmlEntitlementNode.SelectNodes("/SignedEntitlement/Entitlement/Software"), customerId, entitlementExpiryDate);
            _log.Debug(string.Format("Leaving  {0}. Created {1} SLSSoftware objects", meth, lstSoftwareItems.Count));
            return lstSoftwareItems;

        }

        /// <summary>
        /// Retrieves a list of ISLSSoftware objects from a list of Software XmlNodes,
        /// which encapsulates all software defined in the entitlement.
        /// </summary>
        /// <param name="softwareNodes">List of Software XmlNodes</param>
        /// <param name="customerID">The customer ID</param>
        /// <param name="entitlementExpiry">The expiry date of the entitlement</param>
        /// <returns>A list of type ISLSSoftware.</returns>
        private List<ISLSSoftware> GetSoftware(XmlNodeList softwareNodes, string customerID, DateTime entitlementExpiry)
        {
            string meth = "GetSoftware";
            _log.Debug(string.Format("Entering {0}", meth));
            List<ISLSSoftware> lstSoftwareItems = new List<ISLSSoftware>();

            // Each Software element is mapped one to one in document order. Child Software
            // elements are mapped by recursion into NestedSoftware, and the depth is bounded only
            // by how deeply the document nests them.
            foreach (XmlNode softwareNode in softwareNodes)
            {
                SLSSoftware product = new SLSSoftware()
                {
                    CustomerIdentifier = customerID,
                    SoftwareID = softwareNode.SelectSingleNode("SoftwareID").FirstChild.InnerText,
                    SoftwareSerialNumber = softwareNode.SelectSingleNode("SoftwareSerialNumber").FirstChild.InnerText,
                    SoftwareVersion = softwareNode.SelectSingleNode("SoftwareVersion").FirstChild.InnerText,
                    ValidFrom = Convert.ToDateTime(softwareNode.SelectSingleNode("ValidFrom").FirstChild.InnerText),
                    ValidTo = Convert.ToDateTime(softwareNode.SelectSingleNode("ValidTo").FirstChild.InnerText),
                    EntitlementExpiry = entitlementExpiry,
                    SoftwareConstraints = GetConstraints(softwareNode.SelectNodes("./SoftwareConstraints/SoftwareConstraint")),
                    Properties = GetProperties(softwareNode.SelectNodes("./Property")),
                    Modules = GetModules(softwareNode.SelectNodes("./Module")),
                    // WARNING: recursive functions can throw StackOverflowExceptions when they are running out of stack
                    NestedSoftware = GetSoftware(softwareNode.SelectNodes("./Software"), customerID, entitlementExpiry),
                InstallationCount = -1
                };
                lstSoftwareItems.Add(product);
                _log.Debug(string.Format("{0} - Created SLSSoftware object for {1} with {2} constraints, {3} properties, {4} modules and {5} nested software items",
                    meth,
                    product.SoftwareSerialNumber,
                    product.SoftwareConstraints.Count,
                    product.Properties.Count,
                    product.Modules.Count,
                    product.NestedSoftware.Count));

            }
            _log.Debug(string.Format("Leaving  {0}", meth));
            return lstSoftwareItems;
        }

        /// <summary>
        /// Extracts properties to a list of objects from a list of XmlNodes. This is used when processing 
        /// Software/Property.
        /// </summary>
        /// <param name="propertyNodes">List of extracted XmlNodes.</param>
        /// <returns>A list containing extracted properties.</returns>
        private List<ISLSProperty> GetProperties(XmlNodeList propertyNodes)
        {
            List<ISLSProperty> properties = new List<ISLSProperty>();
            foreach (XmlNode propertyNode in propertyNodes)
            {
                SLSProperty property = new SLSProperty()
                {
                    Name = propertyNode.SelectSingleNode("Name").FirstChild.Value,
                    Value = propertyNode.SelectSingleNode("Value").FirstChild.Value
                };
                properties.Add(property);
            }
            return properties;
        }

        /// <summary>
        /// Extracts constraints to a list of objects from a list of XmlNodes. This is used when processing 
        /// Software/Module/Constraint, Software/Module/SoftwareProperty/Constraint or any other supported constraints.
        /// </summary>
        /// <param name="constraintNodes">List of extracted XmlNodes.</param>
        /// <returns>A list containing extracted constraints.</returns>
        private List<ISLSSoftwareConstraint> GetConstraints(XmlNodeList constraintNodes)
        {
            List<ISLSSoftwareConstraint> constraints = new List<ISLSSoftwareConstraint>();
            foreach (XmlNode constraintNode in constraintNodes)
            {
                SLSSoftwareConstraint constraint = new SLSSoftwareConstraint()
                {
                    Name = constraintNode.SelectSingleNode("Name").FirstChild.Value,
                    EnforcementLevel = constraintNode.SelectSingleNode("EnforcementLevel").FirstChild.Value,
                    Value = constraintNode.SelectSingleNode("Value").FirstChild.Value
                };
                constraints.Add(constraint);
            }
            return constraints;
        }

        /// <summary>
        /// Extracts modules in a list of objects, extracted from a list of Module XmlNodes, 
        /// that represent the structure of an ISN Specification 002.4 Software/Module element.
        /// </summary>
        /// <param name="moduleNodes">List of extracted XmlNode - Software/Module list.</param>
        private List<ISLSModule> GetModules(XmlNodeList moduleNodes)
        {
            List<ISLSModule> lstModules = new List<ISLSModule>();
            foreach (XmlNode moduleNode in moduleNodes)
            {
                SLSModule moduleForAdding = new SLSModule()
                {
                    Name = moduleNode.SelectSingleNode("Name").InnerText,
                    Properties = GetProperties(moduleNode.SelectNodes("./Property")),
                    Constraints = GetConstraints(moduleNode.SelectNodes("./Constraint"))
                };
                lstModules.Add(moduleForAdding);
            }
            return lstModules;
        }
    }
}
