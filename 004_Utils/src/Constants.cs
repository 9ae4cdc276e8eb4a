/// <summary>
/// Holds compile-time version numbers, their string form and year, plus a GUID string.
/// </summary>
internal static class Constants
{
  public const int MajorVersion = 25;
  public const string MajorVersionString = "25";
  public const int MajorVersionYear = 2019;
  public const string SBD_ACCOUNTS_MAIN_GUID = "{DAF725D1-AA29-4801-9FD8-A3C6E51B3B5A}";
}
