/*
 * Compile-time version numbers and a GUID; MajorVersionString is the text form used in the service
 * executable's file name.
 */
using System.Diagnostics.CodeAnalysis;

[SuppressMessage("ReSharper", "InconsistentNaming")]
internal static class Constants
{
    public const int MajorVersion = 25;
    public const string MajorVersionString = "25";
    public const int MajorVersionYear = 2019;

    // Special GUIDs
    public const string SBD_ACCOUNTS_MAIN_GUID = "{DAF725D1-AA29-4801-9FD8-A3C6E51B3B5A}";
}
