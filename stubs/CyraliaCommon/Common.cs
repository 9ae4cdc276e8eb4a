// Stand-in for the accounting product's common client library (outside code that can't be had
// here): the assembly resolver the install folder's loader registers, the database key and the
// filter operator the query filters take. Only the members the Cyralia adapter calls.
using System;
using System.IO;
using System.Reflection;

namespace Sage.Common.Utilities
{
    /// <summary>Finds the client's assemblies in the folder this library was loaded from.</summary>
    public class AssemblyResolver
    {
        private static AssemblyResolver _resolver;
        private readonly string _folder;

        private AssemblyResolver(string folder)
        {
            _folder = folder;
            AppDomain.CurrentDomain.AssemblyResolve += Resolve;
        }

        /// <summary>Registers the resolver once per application domain and returns it.</summary>
        public static AssemblyResolver GetResolver()
        {
            return _resolver ?? (_resolver = new AssemblyResolver(Path.GetDirectoryName(typeof(AssemblyResolver).Assembly.Location)));
        }

        private Assembly Resolve(object sender, ResolveEventArgs args)
        {
            string name = new AssemblyName(args.Name).Name;
            foreach (Assembly loaded in AppDomain.CurrentDomain.GetAssemblies())
            {
                if (loaded.GetName().Name == name)
                {
                    return loaded;
                }
            }
            string path = Path.Combine(_folder, name + ".dll");
            return File.Exists(path) ? Assembly.LoadFrom(path) : null;
        }
    }
}

namespace Sage.Common.Data
{
    /// <summary>Primary key of a stored record.</summary>
    public class DbKey
    {
        private long _iValue;

        public DbKey(long value)
        {
            _iValue = value;
        }

        public static implicit operator long(DbKey key)
        {
            return key._iValue;
        }
    }

    public enum FilterOperator
    {
        Equal = 0,
        NotEqual = 1,
        LessThan = 2,
        LessThanOrEqual = 3,
        GreaterThan = 4,
        GreaterThanOrEqual = 5,
    }
}
