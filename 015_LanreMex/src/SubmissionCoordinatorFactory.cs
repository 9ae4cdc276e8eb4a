/*
 * Chooses a submission coordinator plugin at run time by matching the ComplianceCloudProvider app
 * setting, or "Default" when it is missing or empty, case-insensitively against the ProxyType of
 * ISubmissionCoordinator exports in LanreMex.Submission.*.dll assemblies. Create wraps the lookup
 * so that any failure is logged and yields null instead of an exception.
 */
using System;
using System.ComponentModel.Composition.Hosting;
using System.Configuration;
using LanreMex.Interfaces;

namespace LanreMex
{
    public static class SubmissionCoordinatorFactory
    {
        private static readonly Logger _logger = Logger.CreateLogger(typeof(SubmissionCoordinatorFactory));
        /// <summary>
        ///     Makes available Compliance Cloud Management.
        /// </summary>
        public static ISubmissionCoordinator Create()
        {
            // Callers must check for null, because a failed lookup is logged here and never
            // rethrown.
            ISubmissionCoordinator provider = null;
            try
            {
                provider = GetProvider();
                if (provider == null)
                {
                    // Turns "no matching export" into an exception, so that case is logged by the
                    // same catch as load failures.
                    throw new ArgumentNullException();
                }
            }
            catch (Exception exception)
            {
                var message = string.Format("Unable to create compliance cloud component.\n\n{0}",
                    exception.Message);
                _logger.Error($"Create, error: {message}");
            }

            return provider;
        }

        /// <summary>
        ///     Gets provider from MEF catalog based on configuration file value.
        /// </summary>
        private static ISubmissionCoordinator GetProvider()
        {
            ISubmissionCoordinator provider = null;

            // For example, a setting of "default" still selects an export whose ProxyType is
            // "Default".
            var proxyType =
                ConfigurationManager.AppSettings["ComplianceCloudProvider"];
            if (string.IsNullOrEmpty(proxyType))
            {
                proxyType = "Default";
            }

            if (!string.IsNullOrEmpty(proxyType))
            {
                using (var catalog = new AggregateCatalog())
                {
                    // "." resolves against the process's current working directory, which is not
                    // necessarily the executable's folder.
                    using (var dirCatalog = new DirectoryCatalog(".", "LanreMex.Submission.*.dll"))
                    {
                        catalog.Catalogs.Add(dirCatalog);

                        using (var container = new CompositionContainer(catalog))
                        {
                            provider = container.SafeGetExport<ISubmissionCoordinator>(p =>
                                String.Compare(p.ProxyType, proxyType, StringComparison.OrdinalIgnoreCase) == 0);
                        }
                    }
                }
            }

            return provider;
        }

        /// <summary>
        ///     Gets the first export matching the predicate, skipping exports that fail to load.
        /// </summary>
        private static T SafeGetExport<T>(this CompositionContainer container, Func<T, bool> predicate)
        {
            // Reading export.Value creates the part, so an export whose construction or predicate
            // throws is skipped and the loop goes on to the next one. The first match wins, and
            // default(T) is returned when nothing matches.
            T result = default(T);
            var exports = container.GetExports<T>();
            foreach (var export in exports)
            {
                if (export != null)
                {
                    try
                    {
                        if (predicate(export.Value))
                        {
                            result = export.Value;
                            break;
                        }
                    }
                    catch (Exception)
                    {
                        // Exports that cannot be created or evaluated are skipped
                    }
                }
            }

            return result;
        }
    }
}
