using System;
using log4net;
using System.Xml;

namespace QuaviTia.CYDEVIA.SLS.Infrastructure
{
    /// <summary>
    /// Provides facilities to generate an XmlDocument.
    /// </summary>
    internal class DocumentFactory : Core.IDocumentFactory
    {
        /// <summary>
        /// Log4Net Logger.
        /// </summary>
        private static readonly ILog _log = LogManager.GetLogger(typeof(DocumentFactory));

        /// <summary>
        /// Factory method for creating an XmlDocument from a filepath.
        /// </summary>
        /// <param name="path">The file to be loaded.</param>
        /// <returns>An XmlDocument.</returns> 
        public XmlDocument ToXmlDocument(string path)
        {
            // Returns null rather than throwing on a missing file or bad XML, so callers must
            // check for null.
            string meth = "ToXmlDocument";
            _log.Debug(string.Format("Entering {0}", meth));
            XmlDocument doc = null;
            try
            {
                doc = new XmlDocument();
                // With no resolver, DTDs and external entities are not fetched while the
                // entitlement file loads.
                doc.XmlResolver = null;
                doc.Load(path);
            }
            catch (Exception ex)
            {
                _log.Error(string.Format("{0} - Caught exception:", meth), ex);
                doc = null;
            }
            _log.Debug(string.Format("Leaving  {0}", meth));
            return doc;
        }

        /// <summary>
        /// Factory method for creating an XmlDocument from an entitlement xml string.
        /// </summary>
        /// <param name="content">The xml content to be loaded.</param>
        /// <returns>An XmlDocument.</returns> 
        public XmlDocument ToXmlDocumentFromString(string content)
        {
            // Same contract as ToXmlDocument: on any parse failure it returns null, never throws.
            string meth = "ToXmlDocumentFromString";
            _log.Debug(string.Format("Entering {0}", meth));
            XmlDocument doc = null;
            try
            {
                doc = new XmlDocument();
                doc.XmlResolver = null;
                doc.LoadXml(content);
            }
            catch (Exception ex)
            {
                _log.Error(string.Format("{0} - Caught exception:", meth), ex);
                doc = null;
            }
            _log.Debug(string.Format("Leaving  {0}", meth));
            return doc;
        }

    }
}
