using System;
using System.Reflection;

namespace Sage.Accounts.Integration.e
{
    // Answers a failed bind with an assembly already loaded under that full name (one the host
    // loaded from another folder or context).
    static class AssemblyResolveHandler
    {
        public static void Install()
        {
            AppDomain.CurrentDomain.AssemblyResolve += OnAssemblyResolve;
        }

        public static Assembly OnAssemblyResolve(object sender, ResolveEventArgs args)
        {
            AssemblyNameMatchPredicate predicate = new AssemblyNameMatchPredicate(args);
            return Array.Find(AppDomain.CurrentDomain.GetAssemblies(), predicate.CompareAssemblyName);
        }
    }
}
