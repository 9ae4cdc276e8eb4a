namespace QuaviTia.CYDEVIA.SLS.Core
{
    /// <summary>
    /// Settings the SDK is built from. A Port of -1 keeps the port of the plug-in's service URL;
    /// empty RepositoryPath and LoggingConfigFile keep the default locations.
    /// </summary>
    public interface ISLSConfig
    {
        string Locale { get; }
        string SourceID { get; }
        string SourceVersion { get; }
        string RepositoryPath { get; }
        string LoggingConfigFile { get; }
        int Port { get; }
        int ServiceTimeoutMilliSecs { get; }
    }
}
