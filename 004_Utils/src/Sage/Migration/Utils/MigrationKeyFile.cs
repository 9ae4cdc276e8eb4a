/*
 * Protects a migration key with a password and stores it as JSON alongside an organisation id.
 * Export derives a key from the password and a fresh random salt, encrypts the text with a random
 * IV, and writes the IV, salt and cypher text as Base64 to the file. Import reads that file,
 * derives the key again from the given password and the stored salt, and decrypts into
 * MigrationKey. Each step passes its data to the next through the private properties, so the steps
 * must run in the order the public methods call them. Errors raised while building or parsing the
 * JSON, or while encrypting or decrypting, are rethrown as MigrationKeyFileException.
 */
using System;
using System.IO;
using System.Security.Cryptography;
using System.Text;
using Newtonsoft.Json;

namespace Sage.Migration.Utils
{
  public class MigrationKeyFile
  {
    #region Private Properties

    /// <summary>
    /// Encrypted bytes of MigrationKey, filled by Encrypt or read from Base64 by ImportFromJson.
    /// </summary>
    private byte[] CypherText { get; set; }

    private byte[] Salt { get; set; }

    private byte[] IV { get; set; }

    /// <summary>
    /// Derived by GenerateKey from Password and Salt, so both must be set first; it is never
    /// written to the file.
    /// </summary>
    private byte[] Key { get; set; }

    private string Password { get; set; }

    private string FileName { get; set; }

    #endregion

    #region Public Properties

    public string OrganisationId { get; set; }

    /// <summary>
    /// Plain-text secret: it is the input to Export and holds the decrypted result after Import.
    /// </summary>
    public string MigrationKey { get; set; }

    #endregion

    #region Private Const
    
    private const string orgIdKey = "OrganisationId";
    private const string saltKey = "Salt";
    private const string ivKey = "IV";
    private const string migrationKeyKey = "EncryptedMigrationKey";
    /// <summary>
    /// The 16-byte IV matches Rijndael's default 128-bit block size, and a keyLength of 16 bytes
    /// gives a 128-bit derived key.
    /// </summary>
    private const int ivLength = 16;
    private const int keyLength = 16;
    private const int saltLength = 16;

    #endregion

    #region Private Methods

    private void GenerateIV()
    {
      IV = new byte[ivLength];

      using (var rng = new RNGCryptoServiceProvider())      
        rng.GetBytes(IV);
    }

    private void GenerateSalt()
    {
      Salt = new byte[saltLength];

      using (var rng = new RNGCryptoServiceProvider())      
        rng.GetBytes(Salt);
    }

    private void GenerateKey()
    {
      // Uses the library's default iteration count, so Import rebuilds the same key only from the
      // same password and the stored salt.
      var pdb = new Rfc2898DeriveBytes(Password, Salt);

      Key = pdb.GetBytes(keyLength);
    }


    #region Cryptography

    private RijndaelManaged GetCypher()
    {
      RijndaelManaged cypher = new RijndaelManaged
        {
          Mode = CipherMode.CBC,
          KeySize = 256,
          Padding = PaddingMode.ISO10126
        };

      return cypher;
    }

    private void Encrypt()
    {
      CypherText = null;

      try
      {
        var plainTextBytes = new UTF8Encoding().GetBytes(MigrationKey);

        var cypher = GetCypher();
        var encryptor = cypher.CreateEncryptor(Key, IV);

        var ms = new MemoryStream();

        // Disposing the CryptoStream writes the final padded block, so the array is read only
        // after this block ends; ISO10126 padding rounds up to the next multiple of 16 bytes, so a
        // 20-byte key gives 32 bytes and an empty one gives 16.
        using (var cs = new CryptoStream(ms, encryptor, CryptoStreamMode.Write))
        {
          cs.Write(plainTextBytes, 0, plainTextBytes.Length);
        }

        CypherText = ms.ToArray();
      }
      catch (ArgumentException)
      {
        throw new MigrationKeyFileException("Invalid key or initialisation vector");
      }
    }

    private void Decrypt()
    {
      try
      {
        var cypher = GetCypher();
        ICryptoTransform decryptor = cypher.CreateDecryptor(Key, IV);

        using (var ms = new MemoryStream(CypherText))
        using (var cs = new CryptoStream(ms, decryptor, CryptoStreamMode.Read))
        using (var sr = new StreamReader(cs, new UTF8Encoding(false, true)))
        {
          MigrationKey = sr.ReadToEnd();
        }
      }
      catch (CryptographicException ce)
      {
        throw new MigrationKeyFileException("Cryptographic exception", ce);
      }
      catch (ArgumentException)
      {
        throw new MigrationKeyFileException("Invalid key or initialisation vector");
      }
    }

    #endregion

    #region Save / Load

    private string ExportToJson()
    {
      try
      {
        var data = new KeyFile
                        {
                          OrganisationId = OrganisationId,
                          IV = Convert.ToBase64String(IV),
                          Salt = Convert.ToBase64String(Salt),
                          EncryptedMigrationKey = Convert.ToBase64String(CypherText)
                        };

        return JsonConvert.SerializeObject(data, Formatting.Indented);
      }
      catch (ArgumentException)
      {
        throw new MigrationKeyFileException("Missing or invalid value found while creating migration key file");
      }
      catch (Exception ex)
      {
        throw new MigrationKeyFileException("Unknown exception in export: " + ex.GetType() + " : " + ex.Message);
      }
    }

    private void ImportFromJson(string input)
    {
      try
      {
        var data = JsonConvert.DeserializeObject<KeyFile>(input);

        // Empty input or a literal JSON null deserialises to null, so this line throws
        // NullReferenceException.
        OrganisationId = data.OrganisationId;
        // A property missing from the JSON stays null, so FromBase64String throws
        // ArgumentNullException, while malformed Base64 throws FormatException.
        IV = Convert.FromBase64String(data.IV);
        Salt = Convert.FromBase64String(data.Salt);
        CypherText = Convert.FromBase64String(data.EncryptedMigrationKey);

        // The key is rebuilt from the stored salt and the caller's password before decrypting.
        GenerateKey();

        Decrypt();
      }
      catch (NullReferenceException)
      {
        throw new MigrationKeyFileException("Missing or invalid property in migration key file");
      }
      catch (ArgumentNullException)
      {
        throw new MigrationKeyFileException("Missing or invalid property value in migration key file");
      }
      catch (JsonReaderException)
      {
        throw new MigrationKeyFileException("Invalid migration key file");
      }
      catch (FormatException)
      {
        throw new MigrationKeyFileException("Invalid property value in migration key file");
      }
      catch (Exception ex)
      {
        throw new MigrationKeyFileException("Unknown exception in import:: " + ex.GetType() + " : " + ex.Message);
      }
    }

    private string ReadJson()
    {
      string input;

      // File access errors are not wrapped and reach the caller unchanged.
      using (var reader = new StreamReader(FileName))
        input = reader.ReadToEnd();

      return input;
    }

    private void SaveJson(string output)
    {
      // Overwrites any existing file at FileName.
      using (var writer = new StreamWriter(FileName))      
        writer.Write(output);
    }

    #endregion

    #endregion

    #region Public Methods

    public void Export(string fileName, string password, string orgId, string text)
    {
      FileName = fileName;
      Password = password;
      OrganisationId = orgId;
      MigrationKey = text;

      // A fresh salt and IV on each export make two exports of the same key differ; the salt must
      // exist before GenerateKey runs.
      GenerateSalt();
      GenerateKey();
      GenerateIV();            
      
      Encrypt();

      string output = ExportToJson();

      SaveJson(output);
    }

    /// <summary>
    /// Leaves the results in OrganisationId and MigrationKey; failures other than reading the file
    /// arrive as MigrationKeyFileException.
    /// </summary>
    public void Import(string fileName, string password)
    {
      FileName = fileName;
      Password = password;

      string input = ReadJson();

      ImportFromJson(input);
    }

    #endregion
  }  
}
