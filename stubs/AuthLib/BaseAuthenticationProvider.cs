// Stand-in for the single sign-on authentication library. A signed-in user's token is kept in
// <SageIDStorage>/<ClientID>.token (first line the scope, second the token); Authorise returns it
// when it was granted for the provider's scope. The interactive sign-in window can't be shown
// here, so without a stored token Authorise returns an empty string. Clear signs out.
using System;
using System.IO;

namespace AuthLib
{
    public abstract class BaseAuthenticationProvider
    {
        protected BaseAuthenticationProvider()
        {
        }

        protected abstract string ClientID { get; }
        protected abstract string Scope { get; }
        protected abstract string Template { get; }
        protected abstract string StoragePartition { get; }
        protected abstract string SageIDStorage { get; }

        private string TokenFile
        {
            get { return Path.Combine(SageIDStorage, ClientID + ".token"); }
        }

        protected string Authorise()
        {
            if (!File.Exists(TokenFile))
                return string.Empty;
            string[] lines = File.ReadAllLines(TokenFile);
            return lines.Length > 1 && lines[0] == Scope ? lines[1] : string.Empty;
        }

        protected void Clear()
        {
            if (File.Exists(TokenFile))
                File.Delete(TokenFile);
        }
    }
}
