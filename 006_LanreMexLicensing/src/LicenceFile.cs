using LanreMex.Interfaces;
using System.Linq;
using System.Xml;
using System.Xml.Linq;

namespace LanreMex.Licensing
{
    /// <summary>
    /// Provides functionality to read/write a licensing credentials file.
    /// </summary>
    public class LicenceFile
    {
        /// <summary>
        /// Element names shared by the writer and the reader; renaming one breaks reading of files
        /// already written.
        /// </summary>
        const string CREDENTIALS = "Credentials";
        const string CREDENTIAL = "Credential";
        const string ACCOUNT_NUMBER = "AccountNumber";
        const string SERIAL_NUMBER = "SerialNumber";

        /// <summary>
        /// Writes the credentials to a file.
        /// </summary>
        /// <param name="credentials"></param>
        /// <param name="path"></param>
        public static void WriteCredentialsToFile(LicenceCredentials credentials, string path)
        {
            //The xml format should look like :-
            //<Credentials>
            //  <Credential>
            //    <AccountNumber>XYZ</AccountNumber>
            //  </Credential>
            //  <Credential>
            //    <SerialNumber>ABC</SerialNumber>
            //  </Credential>
            //</Credentials>

            XmlWriter xmlWriter = XmlWriter.Create(path);
            // Each value goes in its own Credential element, so the reader matches on the inner
            // element name and ignores nesting.
            xmlWriter.WriteStartDocument();
            xmlWriter.WriteStartElement(CREDENTIALS);

            xmlWriter.WriteStartElement(CREDENTIAL);
            xmlWriter.WriteElementString(ACCOUNT_NUMBER, credentials.AccountNumber);
            xmlWriter.WriteEndElement();

            xmlWriter.WriteStartElement(CREDENTIAL);
            xmlWriter.WriteElementString(SERIAL_NUMBER, credentials.SerialNumber);
            xmlWriter.WriteEndElement();

            xmlWriter.WriteEndElement();
            xmlWriter.WriteEndDocument();
            // Close flushes the writer; without it the file may be left empty or truncated. An
            // exception before this line leaves the file open.
            xmlWriter.Close();
        }

        /// <summary>
        /// Reads the credentials from a file
        /// </summary>
        /// <param name="location"></param>
        /// <returns></returns>
        public static LicenceCredentials ReadCredentialsFromFile(string location)
        {
            LicenceCredentials credentials = new LicenceCredentials() ;

            using (XmlReader xmlReader = XmlReader.Create(location))
            {
                // MoveToContent skips the declaration and lands on the root, so the loop starts
                // inside Credentials.
                xmlReader.MoveToContent();
                while (xmlReader.Read())
                {
                    if (xmlReader.NodeType == XmlNodeType.Element)
                    {
                        // check each element to see if the key matches
                        if (xmlReader.Name == ACCOUNT_NUMBER)
                        {
                            // ReadFrom consumes the whole element and leaves the reader on the
                            // next node; the loop's Read then advances again, so a sibling
                            // directly after may be skipped.
                            credentials.AccountNumber = GetElementValue(xmlReader);
                        }
                        else if (xmlReader.Name == SERIAL_NUMBER)
                        {
                            credentials.SerialNumber = GetElementValue(xmlReader);
                        }
                    }
                }
            }
            // A value missing from the file stays null, which CheckLicence rejects as not
            // licensed.
            return credentials;
        }

        /// <summary>
        /// Gets the value of an Xml element.
        /// </summary>
        /// <param name="xmlReader"></param>
        /// <returns></returns>
        static string GetElementValue(XmlReader xmlReader)
        {
            string value = string.Empty;

            // ReadFrom builds an XElement only when positioned on an element; otherwise the empty
            // string is kept.
            XElement xmlElement = XNode.ReadFrom(xmlReader) as XElement;
            if (xmlElement != null)
            {
                // Get the value from the element
                value = xmlElement.Value;
            }

            return value;
        }    
    }
}
