/*
 * Data shape that MigrationKeyFile writes to and reads from JSON, with byte values as Base64 text.
 */
namespace Sage.Migration.Utils
{
  class KeyFile
  {
    public string OrganisationId { get; set; }
    public string IV { get; set; }
    public string Salt { get; set; }
    public string EncryptedMigrationKey { get; set; }
  }
}
