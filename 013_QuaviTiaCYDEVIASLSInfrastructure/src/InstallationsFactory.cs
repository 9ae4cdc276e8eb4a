/*
 * Turns a signed software-installations XML document into a list of installation objects. Each
 * SoftwareInstallation element directly under the SignedSoftwareInstallations root becomes one
 * SLSSoftwareInstallation. Its child element values are copied as text, and each Property child is
 * added as a name/value pair.
 */
using log4net;
using QuaviTia.CYDEVIA.SLS.Core;
using System;
using System.Collections.Generic;
using System.Xml;

namespace QuaviTia.CYDEVIA.SLS.Infrastructure
{
    internal class InstallationsFactory : IInstallationsFactory
    {
        private static readonly ILog _log = LogManager.GetLogger(typeof(InstallationsFactory));
      
        /// <summary>
        /// This is an absolute path, so only SoftwareInstallation elements directly under the root
        /// are read; a document with none yields an empty list.
        /// </summary>
        private const string XPATH_INSTALLATION = "/SignedSoftwareInstallations/SoftwareInstallation";
        private const string XPATH_PROPERTIES = "./Property";
        private const string ELEMENT_CUSTOMER = "CustomerIdentifier";
        private const string ELEMENT_SOFTWARE_ID = "SoftwareID";
        private const string ELEMENT_SOFTWARE_SERIAL = "SoftwareSerialNumber";
        private const string ELEMENT_SOFTWARE_VERSION = "SoftwareVersion";
        private const string ELEMENT_REG_DATE = "RegisteredDate";
        private const string ELEMENT_HARDWARE_SIG = "HardwareSignature";
        private const string ELEMENT_NAME = "Name";
        private const string ELEMENT_VALUE = "Value";

        /// <summary>
        /// Each of the six named child elements is required. SelectSingleNode returns null when one
        /// is missing, and the .InnerText access then throws NullReferenceException. That exception
        /// is not caught here and ends the whole parse, so no partial list is returned.
        /// </summary>
        public List<ISLSSoftwareInstallation> ToInstallations(XmlDocument xmlInstallations)
        {
            string _current_method = "ToInstallations";
            _log.Debug(string.Format("Entering {0}", _current_method));

            List<ISLSSoftwareInstallation> installations = new List<ISLSSoftwareInstallation>();

            // iterate the installations
            XmlNodeList xmlInstallationNodes = xmlInstallations.SelectNodes(XPATH_INSTALLATION);
            foreach (XmlNode xmlInstallationNode in xmlInstallationNodes)
            {
                SLSSoftwareInstallation installation = new SLSSoftwareInstallation();

                installation.CustomerIdentifier = xmlInstallationNode.SelectSingleNode(ELEMENT_CUSTOMER).InnerText;
                installation.SoftwareID = xmlInstallationNode.SelectSingleNode(ELEMENT_SOFTWARE_ID).InnerText;
                installation.SoftwareSerialNumber = xmlInstallationNode.SelectSingleNode(ELEMENT_SOFTWARE_SERIAL).InnerText;
                installation.SoftwareVersion = xmlInstallationNode.SelectSingleNode(ELEMENT_SOFTWARE_VERSION).InnerText;
                // Convert.ToDateTime parses with the current culture, so the same date text can be
                // read differently depending on machine settings, and an unparseable value throws
                // FormatException.
                installation.RegisteredDate = Convert.ToDateTime(xmlInstallationNode.SelectSingleNode(ELEMENT_REG_DATE).InnerText);
                installation.HardwareSignature = xmlInstallationNode.SelectSingleNode(ELEMENT_HARDWARE_SIG).InnerText;

                // Property elements are optional, and an installation may have none. Each one
                // present must have both Name and Value children, for the same null reason as
                // above.
                XmlNodeList xmlPropertyNodes = xmlInstallationNode.SelectNodes(XPATH_PROPERTIES);
                foreach (XmlNode xmlPropertyNode in xmlPropertyNodes)
                {
                    SLSProperty prop = new SLSProperty();
                    prop.Name = xmlPropertyNode.SelectSingleNode(ELEMENT_NAME).InnerText;
                    prop.Value = xmlPropertyNode.SelectSingleNode(ELEMENT_VALUE).InnerText;
                    installation.Properties.Add(prop);
                }

                installations.Add(installation);
            }

            _log.Info(string.Format("{0} - Parsed XML document into {1} SLSInstallation objects", _current_method, installations.Count));

            _log.Debug(string.Format("Leaving  {0}", _current_method));
            return installations;
        }
    }
}
