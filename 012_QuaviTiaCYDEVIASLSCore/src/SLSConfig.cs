namespace QuaviTia.CYDEVIA.SLS.Core
{
    /// <summary>
    /// Plain settings object. The defaults leave the plug-in's service URL as it is (port -1) and
    /// give each service call 30 seconds.
    /// </summary>
    public class SLSConfig : ISLSConfig
    {
        public const int DEFAULT_PORT = -1;
        public const int DEFAULT_SERVICE_TIMEOUT_MILLISECS = 30000;

        public SLSConfig()
        {
            Port = DEFAULT_PORT;
            ServiceTimeoutMilliSecs = DEFAULT_SERVICE_TIMEOUT_MILLISECS;
        }

        public string Locale { get; set; }
        public string SourceID { get; set; }
        public string SourceVersion { get; set; }
        public string RepositoryPath { get; set; }
        public string LoggingConfigFile { get; set; }
        public int Port { get; set; }
        public int ServiceTimeoutMilliSecs { get; set; }
    }
}
