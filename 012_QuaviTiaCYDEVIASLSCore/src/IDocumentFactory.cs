using System.Xml;

namespace QuaviTia.CYDEVIA.SLS.Core
{
    interface IDocumentFactory
    {
        XmlDocument ToXmlDocument(string path);
        XmlDocument ToXmlDocumentFromString(string content);
    }
}
