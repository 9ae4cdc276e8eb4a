/*
 * Runs the round trip against one file in the temp folder, and deletes that file at the end. Each
 * argument falls back to a built-in value when it is absent.
 */
using System;
using System.IO;
using Sage.Migration.Utils;

// Exports a migration key file, imports it back, then shows how a damaged file is reported.
// Usage: MigrationKeyFileExample.exe [ORGANISATION-ID] [KEY] [PASSWORD]
internal static class Program
{
    private static void Main(string[] args)
    {
        string orgId = args.Length > 0 ? args[0] : "org-0001";
        string key = args.Length > 1 ? args[1] : "example migration key";
        string password = args.Length > 2 ? args[2] : "password";
        string file = Path.Combine(Path.GetTempPath(), "example.migrationkey");

        new MigrationKeyFile().Export(file, password, orgId, key);
        Console.WriteLine("Exported " + file);

        var imported = new MigrationKeyFile();
        imported.Import(file, password);
        Console.WriteLine("Imported organisation id: " + imported.OrganisationId);
        Console.WriteLine("Imported key: " + imported.MigrationKey);

        // Puts a '#' at the start of the IV value. If the JSON lacks that exact text, the file is
        // left as it was.
        File.WriteAllText(file, File.ReadAllText(file).Replace("\"IV\": \"", "\"IV\": \"#"));
        try
        {
            new MigrationKeyFile().Import(file, password);
        }
        catch (MigrationKeyFileException ex)
        {
            // Only MigrationKeyFileException is caught; any other exception ends the program
            // before the file is deleted.
            Console.WriteLine("Damaged file: " + ex.Message);
        }
        File.Delete(file);
    }
}
