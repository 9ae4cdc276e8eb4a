/*
 * Matches a loaded assembly against the name in an assembly-resolve request. The comparison is
 * exact, case-sensitive string equality on the full name, suitable for use as a search predicate.
 */
using System;
using System.Reflection;

namespace Sage.Accounts.Integration.e
{
    class AssemblyNameMatchPredicate
    {
        public AssemblyNameMatchPredicate( ResolveEventArgs args)
        {
            m_args = args;
        }
  
        public bool CompareAssemblyName(Assembly loadedAssembly)
        {
           return loadedAssembly.FullName == m_args.Name;
        }

        ResolveEventArgs m_args;
    }
}
