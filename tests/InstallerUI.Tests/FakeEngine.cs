/*
 * Stands in for the engine in UI tests: string and numeric variables live in two public
 * dictionaries that tests seed and inspect, while Plan, Apply and Log record each request for
 * assertions. Detect, Quit and CloseSplashScreen do nothing, and the other members throw
 * NotSupportedException, so a test fails loudly if the UI reaches for them.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using System.Text;
using Microsoft.Tools.WindowsInstallerXml.Bootstrapper;

namespace InstallerUI.Tests
{
    /// <summary>
    /// Plays the Burn engine's side of the COM interface the managed host hands to the UI: keeps the
    /// bundle's variables and records what the UI asks of it.
    /// </summary>
    public class FakeEngine : IBootstrapperEngine
    {
        /// <summary>
        /// HRESULTs wrapping Win32 ERROR_NOT_FOUND (0x490) and ERROR_MORE_DATA (0xEA), the codes a
        /// caller sees for an unknown variable and a too-small buffer.
        /// </summary>
        private const int E_NOTFOUND = unchecked((int)0x80070490);
        private const int E_MOREDATA = unchecked((int)0x800700EA);

        public readonly Dictionary<string, string> Strings = new Dictionary<string, string>();
        /// <summary>
        /// RebootPending is preset to 0 so reading it finds a value instead of E_NOTFOUND.
        /// </summary>
        public readonly Dictionary<string, long> Numbers = new Dictionary<string, long> { { "RebootPending", 0 } };
        public readonly List<LaunchAction> Plans = new List<LaunchAction>();
        public readonly List<string> Log = new List<string>();
        public int Applies;

        public FakeEngine()
        {
            // The variables the bundle declares, as detection leaves them on a clean machine.
            Strings["WixBundleVersion"] = "28.1.0.0";
            foreach (var name in new[] { "ENABLEUPGRADE", "SUPPRESSAUCHECK", "CurrentDataService", "CurrentWorkbooks", "CurrentAccounts", "DataServiceOnly" })
            {
                Strings[name] = "0";
            }
            // Versions 16 to 24 inclusive each get a "0" flag and an empty folder, so
            // Session.Start overrides only the ones a test needs.
            for (int version = 16; version <= 24; version++)
            {
                Strings["AccountsV" + version] = "0";
                Strings["AccountsV" + version + "Location"] = "";
            }
        }

        public int GetVariableString(string name, IntPtr value, ref int chars)
        {
            string text;
            if (!Strings.TryGetValue(name, out text))
            {
                return E_NOTFOUND;
            }
            if (value == IntPtr.Zero || chars <= text.Length)
            {
                chars = text.Length + 1;
                return value == IntPtr.Zero ? 0 : E_MOREDATA;
            }
            // The terminator is copied too so the caller reads a null-terminated string.
            var buffer = (text + "\0").ToCharArray();
            Marshal.Copy(buffer, 0, value, buffer.Length);
            chars = text.Length;
            return 0;
        }

        public void SetVariableString(string name, IntPtr value)
        {
            // The pointer is read as a null-terminated UTF-16 string.
            Strings[name] = Marshal.PtrToStringUni(value);
        }

        public int GetVariableNumeric(string name, out long value)
        {
            // On a miss TryGetValue leaves value at 0 while the call returns E_NOTFOUND.
            return Numbers.TryGetValue(name, out value) ? 0 : E_NOTFOUND;
        }

        public void SetVariableNumeric(string name, long value)
        {
            Numbers[name] = value;
        }

        public void Plan(LaunchAction action)
        {
            Plans.Add(action);
        }

        public void Apply(IntPtr hwndParent)
        {
            Applies++;
        }

        /// <summary>
        /// Implemented explicitly because the public Log field already takes that name.
        /// </summary>
        void IBootstrapperEngine.Log(LogLevel level, string message)
        {
            Log.Add(message);
        }

        public void Detect(IntPtr hwndParent) { }
        public void Quit(int exitCode) { }
        public void CloseSplashScreen() { }
        /// <summary>
        /// The members from here on throw, so any UI path that uses them fails the test.
        /// </summary>
        public int Elevate(IntPtr hwndParent) { throw new NotSupportedException(); }
        public int EscapeString(string input, StringBuilder output, ref int chars) { throw new NotSupportedException(); }
        public void EvaluateCondition(string condition, out bool result) { throw new NotSupportedException(); }
        public int FormatString(string input, StringBuilder output, ref int chars) { throw new NotSupportedException(); }
        public void GetPackageCount(out int count) { throw new NotSupportedException(); }
        public int GetVariableVersion(string name, out long value) { throw new NotSupportedException(); }
        public void SetVariableVersion(string name, long value) { throw new NotSupportedException(); }
        public void LaunchApprovedExe(IntPtr hwndParent, string id, string arguments, int timeout) { throw new NotSupportedException(); }
        public void SendEmbeddedError(int code, string message, int uiHint, out int result) { throw new NotSupportedException(); }
        public void SendEmbeddedProgress(int progress, int overall, out int result) { throw new NotSupportedException(); }
        public void SetDownloadSource(string id, string payloadId, string url, string user, string password) { throw new NotSupportedException(); }
        public void SetLocalSource(string id, string payloadId, string path) { throw new NotSupportedException(); }
        public void SetUpdate(string localSource, string downloadSource, long size, UpdateHashType hashType, byte[] hash, int hashSize) { throw new NotSupportedException(); }
    }
}
