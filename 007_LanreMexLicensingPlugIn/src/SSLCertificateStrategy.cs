using System;
using System.IO;
using System.Reflection;
using System.Security;
using System.Security.Cryptography.X509Certificates;

namespace LanreMex.Licensing.PlugIn
{
    /// <summary>
    /// Retrieves the SSL certificate from an embedded resource
    /// </summary>
    internal class SSLCertificateStrategy
    {
        private const string _pfxFile = "LanreMex.Licensing.PlugIn.Resources.SSL_QuaviTia.MMD_1.pfx";
        /// <summary>
        /// Static, so one imported certificate is shared across instances.
        /// </summary>
        private static X509Certificate2 _certificate;

        /// <summary>
        /// Returns the SSL certificate from an embedded resource
        /// </summary>
        public X509Certificate2 GetCertificate()
        {
            if (_certificate == null)
            {
                // read the certificate into a buffer
                byte[] buffer = null;
                // A wrong resource name yields a null stream and an exception on the next line.
                using (Stream s = Assembly.GetExecutingAssembly().GetManifestResourceStream(_pfxFile))
                {
                    buffer = new byte[s.Length];
                    s.Read(buffer, 0, (int)s.Length);
                }

                // import the certificate, stored in the local machine's key store
                using (SecureString password = new SecureString())
                {
                    // The SSL password codes are rotated back the same way as the signature ones.
                    var settings = ConfigureNetwork(Settings.SSLSettings);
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
        /// Same 13-place letter rotation as in SignatureCertificateStrategy, e.g. 'B' (66) to 'O'
        /// (79). The input array is left unchanged.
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
                    if (c > 'm') c = c - 13; else c = c + 13;
                }
                else if ((c >= 'A' && c <= 'Z'))
                {
                    // Letters after 'M' move back 13 and the rest move forward 13, so results stay
                    // within 'A'..'Z'.
                    if (c > 'M') c = c - 13; else c = c + 13;
                }

                setChars[i] = c;
            }

            return setChars;
        }
    }
}
