/*
 * Export writes an organisation id and migration key to a file, encrypted under a password, and
 * Import reads them back into properties. The tests check the round trip and that damaged files
 * raise MigrationKeyFileException with a specific message.
 */
using System;
using System.IO;
using Sage.Migration.Utils;
using Xunit;

namespace Sage.Migration.Utils.Tests
{
    public class MigrationKeyFileTests : IDisposable
    {
        /// <summary>
        /// Each test instance gets its own file name, so tests never share a key file.
        /// </summary>
        private readonly string _file = Path.Combine(Path.GetTempPath(), Guid.NewGuid() + ".key");

        public void Dispose() => File.Delete(_file);

        [Fact]
        public void ExportThenImportWithTheSamePasswordGivesBackIdAndKey()
        {
            new MigrationKeyFile().Export(_file, "s3cret", "org-42", "the migration key");
            // The key must not appear in the file as plain text.
            Assert.DoesNotContain("the migration key", File.ReadAllText(_file));

            var imported = new MigrationKeyFile();
            imported.Import(_file, "s3cret");

            Assert.Equal("org-42", imported.OrganisationId);
            Assert.Equal("the migration key", imported.MigrationKey);
        }

        /// <summary>
        /// The rows are: malformed JSON, a missing IV, an IV that is not valid base64, and a JSON
        /// null.
        /// </summary>
        [Theory]
        [InlineData("{ not json", "Invalid migration key file")]
        [InlineData("{\"OrganisationId\":\"o\",\"Salt\":\"AAAAAAAAAAAAAAAAAAAAAA==\",\"EncryptedMigrationKey\":\"AAAA\"}", "Missing or invalid property value in migration key file")]
        [InlineData("{\"OrganisationId\":\"o\",\"IV\":\"%%%\",\"Salt\":\"AAAA\",\"EncryptedMigrationKey\":\"AAAA\"}", "Invalid property value in migration key file")]
        [InlineData("null", "Missing or invalid property in migration key file")]
        public void DamagedFileIsReportedAsMigrationKeyFileException(string content, string message)
        {
            File.WriteAllText(_file, content);

            // Each kind of damage has to be reported as this exception type, not as a JSON or
            // base64 exception.
            var ex = Assert.Throws<MigrationKeyFileException>(() => new MigrationKeyFile().Import(_file, "s3cret"));

            Assert.Equal(message, ex.Message);
        }
    }
}
