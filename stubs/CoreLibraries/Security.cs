// Stand-in for the core security types (outside code that can't be had here): the consent and
// integration details the data exchange engine hands back, the data provider the passcode dialog
// calls, and the SecureString helper.
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using System.Security;

namespace Sage.Core.Common.Security
{
    /// <summary>The application that asks for consent (from the portal).</summary>
    public class ConsentApplication
    {
        public string Name { get; set; }
        public string Domain { get; set; }
    }

    /// <summary>What a submitted passcode stands for: a consent waiting for approval.</summary>
    public interface IConsentDetails
    {
        string Passcode { get; }
        string Dataset { get; }
        ConsentApplication Application { get; }
    }

    /// <summary>An approved consent: the application's data as given by the portal.</summary>
    public interface IIntegrationDetails
    {
        string Id { get; }
        string Passcode { get; }
        IDictionary<string, object> Application { get; }
    }

    /// <summary>The steps the passcode dialog runs; the host gives the implementation.</summary>
    public interface IDataProvider
    {
        IConsentDetails SubmitPasscode(string appAdapterId, string connectivityAdapterId, string datasetId, string passcode);
        IIntegrationDetails ApproveConsent(string appAdapterId, string connectivityAdapterId, string datasetId, string passcode);
    }

    public static class SecureStringExtensions
    {
        public static string convertToUnSecureString(this SecureString value)
        {
            if (value == null)
            {
                return null;
            }
            var ptr = Marshal.SecureStringToGlobalAllocUnicode(value);
            try
            {
                return Marshal.PtrToStringUni(ptr);
            }
            finally
            {
                Marshal.ZeroFreeGlobalAllocUnicode(ptr);
            }
        }

        public static SecureString ToSecureString(this string value)
        {
            var result = new SecureString();
            foreach (var c in value ?? string.Empty)
            {
                result.AppendChar(c);
            }
            result.MakeReadOnly();
            return result;
        }
    }
}
