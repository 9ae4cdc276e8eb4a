/*
 * Finds IAdapter plugins through MEF. It scans assemblies named LanreMex.*.dll in the directory
 * ".", asks a composition container for every IAdapter export, and builds each one straight away.
 * It returns only the adapters whose construction did not throw.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel.Composition;
using System.ComponentModel.Composition.Hosting;

namespace LanreMex.Interfaces
{
    public static class Adapters
    {
        public static IEnumerable<IAdapter> GetAdapters()
        {
            List<IAdapter> adapters = new List<IAdapter>();
            AggregateCatalog catalog = new AggregateCatalog();

            DirectoryCatalog directoryCatalog = new DirectoryCatalog(".", "LanreMex.*.dll");

            catalog.Catalogs.Add(directoryCatalog);

            CompositionContainer container = new CompositionContainer(catalog);
            IEnumerable<Lazy<IAdapter>> lazyAdapters = container.GetExports<IAdapter>();
            foreach(Lazy<IAdapter> lazyAdapter in lazyAdapters)
            {
                if(lazyAdapter != null)
                {
                    //instantiate the plugin
                    try
                    {
                        // Reading Value constructs the plugin. Any exception from its constructor
                        // or imports is caught and that plugin is left out, so one failing export
                        // does not stop the rest from loading.
                        adapters.Add(lazyAdapter.Value);
                    }
                    catch (Exception)
                    {
                    }
                }
            }
            return adapters;
        }
    }
}
