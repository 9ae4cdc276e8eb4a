/*
 * Loads the signing certificate from a PFX file embedded in this assembly and caches it for the
 * process. GetCertificate reads the resource into memory, passes Settings.SignatureSettings
 * through ConfigureNetwork to get the password characters, and imports the certificate into the
 * machine key set. The first successful call builds the certificate, and later calls on any
 * instance return that same object.
 */
using System;
using System.IO;
using System.Reflection;
using System.Security;
using System.Security.Cryptography.X509Certificates;

namespace LanreMex.Licensing.PlugIn
{
    /// <summary>
    /// Retrieves the Signature certificate from an embedded resource
    /// </summary>
    internal class SignatureCertificateStrategy
    {
        private const string _pfxFile = "LanreMex.Licensing.PlugIn.Resources.Signature_QuaviTia.MMD_1.pfx";
        /// <summary>
        /// Static, so it is shared by every instance; it stays null until an import succeeds, so a
        /// failed import is tried again on the next call.
        /// </summary>
        private static X509Certificate2 _certificate;

        /// <summary>
        /// Returns the Signature certificate from the embedded resource
        /// </summary>
        public X509Certificate2 GetCertificate()
        {
            if (_certificate == null)
            {
                // read the certificate into a buffer
                byte[] buffer = null;
                using (Stream s = Assembly.GetExecutingAssembly().GetManifestResourceStream(_pfxFile))
                {
                    buffer = new byte[s.Length];
                    s.Read(buffer, 0, (int)s.Length);
                }

                // import the certificate, stored in the local machine's key store
                using (SecureString password = new SecureString())
                {
                    var settings = ConfigureNetwork(Settings.SignatureSettings);
                    foreach (var c in settings)
                    {
                        password.AppendChar((char)c);
                    }
                    //apply the password to the certificate
                    _certificate = new X509Certificate2(buffer, password, X509KeyStorageFlags.MachineKeySet);
                }
            }

            return _certificate;
        }

        /// <summary>
        /// Returns a copy of the codes with each ASCII letter moved 13 places within its own case
        /// and every other value left as it is, so the input array is never changed; running it
        /// twice gives back the input.
        /// </summary>
        internal static int[] ConfigureNetwork(int[] settings)
        {
            var setChars = new int[settings.Length];
            settings.CopyTo(setChars, 0);
            for (int i = 0; i < setChars.Length; i++)
            {
                int c = setChars[i];
                if ((c >= 'a' && c <= 'z'))
                {
                    // For example, 'b' (98) is not above 'm', so it becomes 111 ('o'), while 'p'
                    // (112) becomes 99 ('c').
                    if (c > 'm') c = c - 13; else c = c + 13;
                }
                else if ((c >= 'A' && c <= 'Z'))
                {
                    if (c > 'M') c = c - 13; else c = c + 13;
                }

                setChars[i] = c;
            }

            return setChars;
        }
    }
}
