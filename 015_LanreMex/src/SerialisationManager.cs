using System;
using System.IO;
using System.Text;
using System.Xml;
using System.Xml.Serialization;
using System.Security.Cryptography;

namespace LanreMex
{
	/// <summary>General serialisation exception.</summary>
	public class SerialisationException : LanreMex.Interfaces.AdapterException
	{
		public SerialisationException(string message)
			: base(message, null)
		{ }
	}

	/// <summary>
	/// Class which encapsulates serialisation and deserialisation routines.
	/// </summary>
	internal class SerialisationManager
	{
		// AES Specifies the size, in byte, of the key used
		private const int KEY_SIZE = 32;

		// Using Password Based Key Derivation Functions (PBKDF2)

		// https://en.wikipedia.org/wiki/PBKDF2
		// http://tools.ietf.org/html/rfc2898#section-5.2

		// This key is derived from a password and a salt, the salt mitigating the use of rainbow tables,
		// and the number of iterations as derived key stretching to slow down brute force attacks

		private const string secret = "REPLACE_WITH_KEY_DERIVATION_PASSWORD";
		private const string salt = "REPLACE_WITH_KEY_DERIVATION_SALT";

		/// <summary>
		/// Method which generates a key from specified password.
		/// </summary>
		/// <returns>Generated key suitable for use for AES encryption.</returns>
		private static byte[] GetKey()
		{
			// This overload uses the default number of iterations (1,000).
			DeriveBytes rfc2898 = new Rfc2898DeriveBytes(secret, Encoding.Unicode.GetBytes(salt));
			return rfc2898.GetBytes(KEY_SIZE);
		}

		/// <summary>
		/// Method which serialises a specified object into the specified XML file path and method.
		/// </summary>
		/// <param name="filePathName">File path name at which file should be serialised.</param>
		/// <param name="typeToSerialise">XML attributes for the serialised data.</param>
		/// <param name="objectToSerialise">Object to be serialised.</param>
		internal static void Serialise(string filePathName, Type typeToSerialise, object objectToSerialise)
		{
			XmlDocument xmlDoc = new XmlDocument();
			// Serialise the data to an in-memory stream
			using (MemoryStream serialisedData = new MemoryStream())
			{
				// Write the passed in object to the stream.
				TextWriter writer = new StreamWriter(serialisedData, Encoding.UTF8);
				XmlSerializer serialiser = new XmlSerializer(typeToSerialise);
				serialiser.Serialize(writer, objectToSerialise);
				// Reset the stream position to the start so we can generate an HMAC
				serialisedData.Seek(0, SeekOrigin.Begin);
				string hmac = Convert.ToBase64String(new HMACSHA1(GetKey()).ComputeHash(serialisedData));
				// Reset the stream position to the start so we can load the xml
				serialisedData.Seek(0, SeekOrigin.Begin);

				// Load the serialised data xml to the document
				xmlDoc.Load(serialisedData);
				// Append an HMAC element at the end
				XmlElement hmacElement = xmlDoc.CreateElement("HMAC");
				hmacElement.InnerText = hmac;
				xmlDoc.DocumentElement.AppendChild(hmacElement);
			}

			// Save the serialised XML file with the HMAC
			xmlDoc.Save(filePathName);
		}

		/// <summary>
		/// Method which deseralises XML content of the specified file path and type.
		/// </summary>
		/// <param name="filePathName">File path name from which to deserialise.</param>
		/// <param name="typeToDeserialise">>XML attributes to anticipate during deserialisation.</param>
		/// <returns>New Object filled with content of the specified file.</returns>
		internal static object Deseralise(string filePathName, Type typeToDeserialise)
		{
			// Declare an object variable of the type to be deserialized.
			object objectToDeserialise = null;

			// Determine if the XML file has been signed.

			XmlDocument doc = new XmlDocument();
			doc.XmlResolver = null;

			doc.Load(filePathName);
			string storedHMAC = string.Empty;
			string calculatedHMAC = string.Empty;

			System.Xml.XmlNodeList hmacNodes = doc.GetElementsByTagName("HMAC");
			if (hmacNodes.Count != 1)
			{
				throw new SerialisationException("Invalid file. Expected 1 HMAC element.");
			}

			System.Xml.XmlNode hmacNode = hmacNodes[0];
			storedHMAC = hmacNode.InnerText;
			doc.DocumentElement.RemoveChild(hmacNode);

			using (MemoryStream serialisedData = new MemoryStream())
			{
				doc.Save(serialisedData);
				// Reset the stream position to the start so we can generate the HMAC
				serialisedData.Seek(0, SeekOrigin.Begin);
				calculatedHMAC = Convert.ToBase64String(new HMACSHA1(GetKey()).ComputeHash(serialisedData));
				if (calculatedHMAC != storedHMAC)
				{
					throw new SerialisationException("Invalid file. Invalid HMAC check.");
				}
				// Reset the stream position to the start so we can deserialise
				serialisedData.Seek(0, SeekOrigin.Begin);
				XmlSerializer deserializer = new XmlSerializer(typeToDeserialise);
				objectToDeserialise = deserializer.Deserialize(serialisedData);
			}

			return objectToDeserialise;
		}
	}
}
