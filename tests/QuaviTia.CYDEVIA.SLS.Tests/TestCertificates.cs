/*
 * Makes the tests' certificates once per process with BouncyCastle. An authority signs itself and
 * issues a document signer and a client certificate. A second key stands in as another authority
 * and issues a signer with the same subject name. The signer and client certificates are passed
 * through an in-memory PKCS#12 store so they come back as X509Certificate2 with their private
 * keys. The authority's public certificate and the client's PFX are then written to a temporary
 * folder for SdkEnvironment to hand to the plug-in.
 */
using System;
using System.IO;
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using Org.BouncyCastle.Asn1.X509;
using Org.BouncyCastle.Crypto;
using Org.BouncyCastle.Crypto.Generators;
using Org.BouncyCastle.Crypto.Operators;
using Org.BouncyCastle.Crypto.Parameters;
using Org.BouncyCastle.Math;
using Org.BouncyCastle.Pkcs;
using Org.BouncyCastle.Security;
using Org.BouncyCastle.X509;

namespace QuaviTia.CYDEVIA.SLS.Tests
{
    /// <summary>
    /// Certificates made for the tests: the plug-in's signature (service) certificate and the
    /// document signer it issued, the plug-in's client certificate, and a second authority with
    /// its own signer whose documents the SDK must not accept.
    /// </summary>
    internal sealed class TestCertificates
    {
        /// <summary>
        /// One password protects both the in-memory PKCS#12 stores and the exported client PFX, and
        /// ClientPassword hands it on.
        /// </summary>
        const string Password = "test";
        static readonly SecureRandom Random = new SecureRandom();
        /// <summary>
        /// Lazy builds the instance on first use, so key generation and file writing happen once
        /// for all tests in the process.
        /// </summary>
        static readonly Lazy<TestCertificates> _instance = new Lazy<TestCertificates>(() => new TestCertificates());

        public static TestCertificates Instance
        {
            get { return _instance.Value; }
        }

        public X509Certificate2 Authority { get; private set; }
        public X509Certificate2 Signer { get; private set; }
        public X509Certificate2 Client { get; private set; }
        public X509Certificate2 OtherSigner { get; private set; }

        public string AuthorityFile { get; private set; }
        public string ClientFile { get; private set; }
        public string ClientPassword { get { return Password; } }

        TestCertificates()
        {
            AsymmetricCipherKeyPair authorityKey = NewKey();
            // Self-signed: subject and issuer are the same name, and it is signed with the
            // authority's own private key, serial 1.
            Org.BouncyCastle.X509.X509Certificate authority = Issue("CN=Test Licence Authority", authorityKey.Public, "CN=Test Licence Authority", authorityKey.Private, 1);
            AsymmetricCipherKeyPair signerKey = NewKey();
            AsymmetricCipherKeyPair clientKey = NewKey();
            AsymmetricCipherKeyPair otherAuthorityKey = NewKey();
            AsymmetricCipherKeyPair otherSignerKey = NewKey();

            // Built from the encoded certificate alone, so Authority has no private key.
            Authority = new X509Certificate2(authority.GetEncoded());
            Signer = WithKey(Issue("CN=Test Document Signer", signerKey.Public, "CN=Test Licence Authority", authorityKey.Private, 2), signerKey);
            Client = WithKey(Issue("CN=Test Client", clientKey.Public, "CN=Test Licence Authority", authorityKey.Private, 3), clientKey);
            // OtherSigner has the same subject as Signer and is signed by a key whose certificate
            // is never made. Only signature verification, not the names, tells the two signers
            // apart.
            OtherSigner = WithKey(Issue("CN=Test Document Signer", otherSignerKey.Public, "CN=Other Authority", otherAuthorityKey.Private, 4), otherSignerKey);

            string folder = Path.Combine(Path.GetTempPath(), "sls-tests-certs-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(folder);
            AuthorityFile = Path.Combine(folder, "signature.cer");
            File.WriteAllBytes(AuthorityFile, authority.GetEncoded());
            ClientFile = Path.Combine(folder, "ssl.pfx");
            // The client certificate is exportable because WithKey loads it that way. The PFX
            // written here keeps its private key for GetSSLCertificate.
            File.WriteAllBytes(ClientFile, Client.Export(X509ContentType.Pfx, Password));
        }

        /// <summary>
        /// Mono's PKCS#12 import drops the private key when one of its numbers is a byte shorter
        /// than usual, so only keys whose numbers have their full length are used.
        /// </summary>
        static AsymmetricCipherKeyPair NewKey()
        {
            var generator = new RsaKeyPairGenerator();
            generator.Init(new KeyGenerationParameters(Random, 1024));
            // Keys are generated until one passes. For a 1024-bit key the private exponent must
            // take 128 bytes and P, Q, DP, DQ and QInv 64 bytes each. ToByteArrayUnsigned drops
            // leading zero bytes, so a value whose top byte is zero comes out one byte short and
            // is rejected.
            while (true)
            {
                AsymmetricCipherKeyPair pair = generator.GenerateKeyPair();
                var key = (RsaPrivateCrtKeyParameters)pair.Private;
                if (key.Exponent.ToByteArrayUnsigned().Length == 128
                    && new[] { key.P, key.Q, key.DP, key.DQ, key.QInv }.All(n => n.ToByteArrayUnsigned().Length == 64))
                {
                    return pair;
                }
            }
        }

        static Org.BouncyCastle.X509.X509Certificate Issue(string subject, AsymmetricKeyParameter publicKey, string issuer, AsymmetricKeyParameter issuerKey, long serial)
        {
            var generator = new X509V3CertificateGenerator();
            generator.SetSerialNumber(BigInteger.ValueOf(serial));
            generator.SetSubjectDN(new X509Name(subject));
            generator.SetIssuerDN(new X509Name(issuer));
            // Validity runs from a day before creation to a year after, so the certificates are
            // already valid when the tests use them.
            generator.SetNotBefore(DateTime.UtcNow.AddDays(-1));
            generator.SetNotAfter(DateTime.UtcNow.AddYears(1));
            generator.SetPublicKey(publicKey);
            // Signed with SHA-256 over RSA using the issuer's private key, not the subject's.
            return generator.Generate(new Asn1SignatureFactory("SHA256WITHRSA", issuerKey, Random));
        }

        static X509Certificate2 WithKey(Org.BouncyCastle.X509.X509Certificate certificate, AsymmetricCipherKeyPair key)
        {
            Pkcs12Store store = new Pkcs12StoreBuilder().Build();
            // The store holds one key entry under the alias "key", whose chain is only the
            // certificate itself.
            store.SetKeyEntry("key", new AsymmetricKeyEntry(key.Private), new[] { new X509CertificateEntry(certificate) });
            using (var stream = new MemoryStream())
            {
                store.Save(stream, Password.ToCharArray(), Random);
                // The store is saved and loaded back as bytes, with Exportable set so the
                // certificate can be exported again as a PFX.
                return new X509Certificate2(stream.ToArray(), Password, X509KeyStorageFlags.Exportable);
            }
        }
    }
}
