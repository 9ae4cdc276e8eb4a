/*
 * Picks the certificate plugin that matches the configured source ID and version, and passes
 * certificate and service-URL requests through to it. The constructor loads every DLL in a Plugin
 * folder beside this assembly and instantiates the first ICertificatePlugin type in each. It keeps
 * the first plugin whose source ID and version match the config. If none matches, the plugin field
 * stays null: IsValid reports this, and it must be true before the other public methods are
 * called.
 */
using log4net;
using QuaviTia.CYDEVIA.SLS.Core;
using System;
using System.Collections.Generic;
using System.IO;
using System.Reflection;
using System.Security.Cryptography.X509Certificates;

namespace QuaviTia.CYDEVIA.SLS.Infrastructure.Services
{
    public class CertificateService : ICertificateService
    {
        private static readonly ILog _log = LogManager.GetLogger(typeof(CertificateService));
        /// <summary>
        /// When the configured port equals this value, the plugin's URL is used unchanged.
        /// </summary>
        private const int DEFAULT_PORT = -1;
        private readonly ICertificatePlugin _certificatePlugin;
        private readonly List<ICertificatePlugin> _availablePlugins = new List<ICertificatePlugin>();
        private readonly int _port;

        public CertificateService(ISLSConfig config)
        {
            string _current_method = "Constructor";
            _log.Debug(string.Format("Entering {0}", _current_method));

            _port = config.Port;

            DiscoverPlugins();

            // Find the matching plugin
            foreach (ICertificatePlugin plugin in _availablePlugins)
            {
                // Both values must equal the config values, and the first match in discovery order
                // wins; later matching plugins are ignored.
                if (plugin.GetSourceVersion() == config.SourceVersion && plugin.GetSourceId() == config.SourceID)
                {
                    _certificatePlugin = plugin;
                    _log.Info(string.Format("{0} - Found plugin matching sourceID {1} and version {2}", _current_method, config.SourceID, config.SourceVersion));
                    break;
                }
            }

            _log.Debug(string.Format("Leaving  {0}", _current_method));
        }

        private void DiscoverPlugins()
        {
            string _current_method = "DiscoverPlugins";

            _log.Debug(string.Format("Entering {0}", _current_method));

            // This is the module's location on disk, so the Plugin folder is looked up next to
            // this DLL rather than in the process working directory.
            string path = Assembly.GetExecutingAssembly().GetModules()[0].FullyQualifiedName;

            string pluginPath = Path.Combine(Path.GetDirectoryName(path), "Plugin");

            _log.Info(string.Format("{0} - Searching for certificate plugins in {1}", _current_method, pluginPath));

            if (Directory.Exists(pluginPath))
            {
                foreach (var dependency in Directory.GetFiles(pluginPath, "*.dll"))
                {
                    _log.Info(string.Format("{0} - Checking {1}", _current_method, dependency));
                    Assembly assembly = Assembly.LoadFrom(dependency);

                    Type[] types = null;

                    try
                    {
                        // If any type fails to load, types stays null and this DLL contributes no
                        // plugin at all; the loader errors are only logged.
                        types = assembly.GetTypes();
                    }
                    catch (ReflectionTypeLoadException ex)
                    {
                        Exception[] loaderExceptions = ex.LoaderExceptions;
                        foreach (var exception in loaderExceptions)
                        {
                            _log.Error(string.Format("Load exception: {0}", exception.Message));
                        }
                    }
                   

                    foreach (Type type in types ?? new Type[0])
                    {
                        if (typeof(ICertificatePlugin).IsAssignableFrom(type))
                        {
                            ICertificatePlugin plugin = Activator.CreateInstance(type) as ICertificatePlugin;
                            _availablePlugins.Add(plugin);
                            _log.Info(string.Format("{0} - \t {1} is a certificate plugin", _current_method, dependency));
                            // Only one plugin is taken from each DLL, even if it defines several.
                            break;
                        }
                    }
                }
            }
            else
            {
                _log.Warn(string.Format("{0} - Plugin directory doesn't exist ({1})", _current_method, pluginPath));
            }

            _log.Debug(string.Format("Leaving  {0}", _current_method));
        }

        public string GetServiceURL()
        {
            string _current_method = "GetServiceURL";

            _log.Debug(string.Format("Entering {0}", _current_method));

            string sURL = string.Empty;

            string defaultServiceURL = _certificatePlugin.GetServiceURL();

            // Otherwise the plugin's URL has its port replaced. For example, with Port 8443 a URL
            // with no explicit port gains ":8443", and its scheme, host and path are kept. If
            // UriBuilder rejects the URL or the port, the unmodified URL is returned.
            if (_port == DEFAULT_PORT)
            {
                sURL = defaultServiceURL;
            }
            else
            {
                try
                {
                    UriBuilder uri = new UriBuilder(defaultServiceURL);
                    uri.Port = _port;
                    sURL = uri.ToString();
                    _log.Info(string.Format("{0} - Appended port {1} to URL {2}. New URL = {3}", _current_method, _port, defaultServiceURL, sURL));
                }
                catch(Exception ex)
                {
                    sURL = defaultServiceURL;
                    _log.Error(string.Format("{0} - Caught exception trying to append port {1} to default URL {2}", _current_method, _port, defaultServiceURL), ex);
                    _log.Info(string.Format("{0} - Returning default URL without the port", _current_method));
                }
            }

            _log.Debug(string.Format("Leaving  {0}. Return value = {1}", _current_method, sURL));

            return sURL;
        }

        public X509Certificate2 GetSSLCertificate()
        {
            return _certificatePlugin.GetSSLCertificate();
        }

        public X509Certificate2 GetSignatureCertificate()
        {
            return _certificatePlugin.GetSignatureCertificate();
        }

        /// <summary>
        /// True exactly when the constructor found a matching plugin.
        /// </summary>
        public bool IsValid()
        {
            bool valid = true;

            if (_certificatePlugin == null)
            {
                valid = false;
            }

            return valid;
        }
    }
}
