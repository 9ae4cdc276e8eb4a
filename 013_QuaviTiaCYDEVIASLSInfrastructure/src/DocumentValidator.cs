using System;
using System.Security.Cryptography.Xml;
using log4net;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;
using System.Xml;
using Org.BouncyCastle.X509;
using QuaviTia.CYDEVIA.SLS.Core;

namespace QuaviTia.CYDEVIA.SLS.Infrastructure
{
    /// <summary>
    /// Provides facilities to check the validity of an XML document.
    /// </summary>
    internal class DocumentValidator : IDocumentValidator
    {
        /// <summary>
        /// Log4Net Logger.
        /// </summary>
        private static readonly ILog _log = LogManager.GetLogger(typeof(DocumentValidator));

        /// <summary>
        /// The amount of time in days that an entitlement is deemed to be nearly expired 
        /// and in need of renewal.
        /// </summary>
        private const int EXPIRY_WINDOW_DAYS = 14;

        /// <summary>
        /// The CertificateService to use when determining the Valid state of a document 
        /// with a signature.
        /// </summary>
        private ICertificateService _certificateService;

        /// <summary>
        /// DeviceDescriptor object that is used to check document validity.
        /// </summary>
        private DeviceDescriptor _deviceDescriptor;

        /// <summary>
        /// Instantiates a new instance of this class with the given certificate service.
        /// </summary>
        /// <param name="certificateService">The CertificateService to use when determining the 
        /// Valid state of a document with a signature.</param>
        /// <param name="deviceDescriptor">DeviceDescriptor from DeviceService object that is to be used for validation.</param>
        internal DocumentValidator(ICertificateService certificateService, DeviceDescriptor deviceDescriptor)
        {
            string meth = "Constructor";
            _log.Debug(string.Format("Entering {0}", meth));
            _certificateService = certificateService;
            _deviceDescriptor = deviceDescriptor;
            _log.Debug(string.Format("Leaving  {0}", meth));
        }

        /// <summary>
        /// Validate the signature on the given document,
        /// </summary>
        /// <param name="xmlDocument">XmlDocument containing the signature to be tested.</param>
        /// <returns>DocumentState enum representing the result of the validation.</returns>
        private DocumentState Validate(XmlDocument xmlDocument)
        {
            // The checks run in order: exactly one XML-DSig Signature, then the embedded signing
            // certificate must verify against the service certificate's key, then the XML
            // signature must verify with that certificate's key. Any failure in the certificate or
            // signature step gives InvalidChain or Invalid. A failure before that, such as a
            // missing KeyInfo element or bad base64, gives Unknown.
            string meth = "Validate";
            _log.Debug(string.Format("Entering {0}", meth));

            try
            {
                XmlNodeList signatures = xmlDocument.GetElementsByTagName("Signature", "http://www.w3.org/2000/09/xmldsig#");

                // Elements are matched only in the XML-DSig namespace, so a Signature in any other
                // namespace is ignored.
                if (signatures.Count <= 0)
                {
                    _log.Warn(string.Format("{0} - Returning {1}", meth, DocumentState.NoSignature));
                    return DocumentState.NoSignature;
                }

                // More than one signature is rejected outright instead of choosing one, which
                // keeps the signed content unambiguous.
                if (signatures.Count >= 2)
                {
                    _log.Warn(string.Format("{0} - Returning {1}", meth, DocumentState.MultipleSignatures));
                    return DocumentState.MultipleSignatures;
                }

                var signatureElement = (XmlElement)signatures[0];

                var signedXml = new SignedXml(xmlDocument);
                signedXml.LoadXml(signatureElement);

                // Get the user's certificate (which has been merged into the SLSEntitlement XML)
                var certificate = new X509Certificate2(Convert.FromBase64String(
                    signatureElement["KeyInfo"]["X509Data"]["X509Certificate"].InnerText));

                var serviceCert = _certificateService.GetSignatureCertificate();

                // This policy and chain are configured but never built or evaluated below. Trust
                // comes from the BouncyCastle Verify call instead.
                var chainPolicy = new X509ChainPolicy();
                chainPolicy.RevocationMode = X509RevocationMode.Online;
                chainPolicy.ExtraStore.Add(serviceCert);
                chainPolicy.VerificationFlags = X509VerificationFlags.AllowUnknownCertificateAuthority | X509VerificationFlags.IgnoreEndRevocationUnknown;

                var chain = new X509Chain(false);
                chain.ChainPolicy = chainPolicy;

                // NOTE: not using the BouncyCastle for the purpose below - just loading the certificate picked out of the XML as a BouncyCastle
                // type certificate so that we can call Verify on it and have it throw an error if the cert is self signed
                // and not chained to a known CA. The siguature validation that we're doing below instead uses the BCL.NET built in classes.
                X509CertificateParser certParser = new X509CertificateParser();
                Org.BouncyCastle.X509.X509Certificate rootCertBC = certParser.ReadCertificate(serviceCert.RawData);
                Org.BouncyCastle.X509.X509Certificate signingCertBC = certParser.ReadCertificate(certificate.RawData);

                // Exceptions thrown here map to InvalidChain. The outer catch only sees failures
                // from the earlier parsing steps.
                try
                {
                    // NOTE: throws if there is no valid link between this certificate and one in the chain
                    signingCertBC.Verify(rootCertBC.GetPublicKey());

                    if (certificate.PublicKey != null && certificate.PublicKey.Key != null)
                    {
                        if (!signedXml.CheckSignature(certificate.PublicKey.Key))
                        {
                            _log.Warn(string.Format("{0} - Returning {1}", meth, DocumentState.Invalid));
                            return DocumentState.Invalid;
                        }
                    }
                    else
                    {
                        _log.Warn(string.Format("{0} - No public key found, returning {1}", meth, DocumentState.Invalid));
                        return DocumentState.Invalid;
                    }
                }
                catch (Exception caex)
                {
                    _log.Warn(string.Format("{0} - Caught exception. Returning {1}:", meth, DocumentState.InvalidChain), caex);
                    return DocumentState.InvalidChain;
                }
            }
            catch (Exception ex)
            {
                _log.Warn(string.Format("{0} - Caught exception. Returning {1}:", meth, DocumentState.Unknown), ex);
                return DocumentState.Unknown;
            }
            _log.Debug(string.Format("Leaving  {0}. Return value = {1}", meth, DocumentState.OK));
            return DocumentState.OK;
        }

        #region as defined in IDocumentValidator interface

        /// <summary>
        /// Determine the validity of the given XML document's signature.
        /// </summary>
        /// <param name="xmlDocument">XmlDocument containing the signature to be tested.</param>
        /// <returns>Whether the signature is IsSignatureValid.</returns> 
        public bool IsDocumentSignatureValid(XmlDocument xmlDocument)
        {
            string meth = "IsDocumentSignatureValid";
            _log.Debug(string.Format("Entering {0}", meth));
            // Only OK counts as valid, so all the other DocumentState values collapse to false.
            bool isValid = (Validate(xmlDocument) == DocumentState.OK);
            _log.Debug(string.Format("Leaving  {0}. Return value = {1}", meth, isValid));
            return isValid;
        }

        /// <summary>
        /// Determines whether the hardware signature stored in the specified entitlement matches
        /// that of the currently running SLS client.
        /// </summary>
        /// <param name="entitlement">an SLSEntitlement instance of the entitlement to query.</param>
        /// <returns>whether the hardware signature is valid.</returns>
        public bool IsEntitlementHardwareSignatureValid(ISLSEntitlement entitlement)
        {
            string meth = "IsEntitlementHardwareSignatureValid";
            _log.Debug(string.Format("Entering {0}", meth));
            bool isValid = false;
            // A missing or empty signature in the entitlement always fails, even if the local
            // signature is also empty.
            if (!String.IsNullOrEmpty(entitlement.HardwareSignature))
            {
                string entitlementHardwareSig = entitlement.HardwareSignature;
                string currentHardwareSig = _deviceDescriptor.HardwareSignature;
                // This is an exact, case-sensitive comparison with the 64-character hash or the
                // upper-cased WMI UUID from DeviceService.
                if (entitlementHardwareSig == currentHardwareSig)
                {
                    isValid = true;
                }
                else
                {
                    _log.Warn(String.Format("{0} - Entitlement hardware signature [{1}] doesn't match the current machine [{2}]", meth,
                                                                                                                                   entitlementHardwareSig,
                                                                                                                                   currentHardwareSig));

                }
            }
            else
            {
                _log.Warn(String.Format("{0} - No HardwareSignature in entitlement document", meth));
            }
            _log.Debug(string.Format("Leaving  {0}. Return value = {1}", meth, isValid));
            return isValid;

        }

        /// <summary>
        /// Determines whether the entitlement has not yet expired.
        /// </summary>
        /// <param name="entitlement">an SLSEntitlement instance of the entitlement to query.</param>
        /// <returns>whether the date is within range.</returns>
        public bool IsEntitlementDateRangeValid(ISLSEntitlement entitlement)
        {
            string meth = "IsEntitlementDateRangeValid";
            _log.Debug(string.Format("Entering {0}", meth));
            bool isWithinRange = false;
            DateTime expiryDate = entitlement.ExpiryDate;
            _log.Debug(string.Format("{0} - Entitlement expiry date = {1}", meth, entitlement.ExpiryDate));
            // This uses local time and a strict comparison. An expiry equal to now counts as
            // expired.
            isWithinRange = (expiryDate > DateTime.Now);
            _log.Debug(string.Format("Leaving  {0}. Return value = {1}", meth, isWithinRange));
            return isWithinRange;

        }

        /// <summary>
        /// Determines whether the given entitlement is nearing its expiry date - used to check if we should start
        /// asking the user for another license.
        /// </summary>
        /// <param name="entitlement">The entitlement being checked.</param>
        /// <returns>whether the date is within range.</returns>
        public bool IsEntitlementDateRangeExpiring(ISLSEntitlement entitlement)
        {
            string meth = "IsEntitlementDateRangeExpiring";
            _log.Debug(string.Format("Entering {0}", meth));
            bool isExpiring = true;
            DateTime expiryDate = entitlement.ExpiryDate;
            _log.Debug(string.Format("{0} - Entitlement expiry date = {1}", meth, entitlement.ExpiryDate));
            TimeSpan diff = expiryDate.Subtract(DateTime.Now);
            // Days is truncated toward zero. With 13.9 days left, Days is 13, so the result is
            // expiring. With 14.0 days left, Days is 14, so it is not. An already-expired
            // entitlement also counts as expiring.
            isExpiring = (diff.Days < EXPIRY_WINDOW_DAYS);
            _log.Debug(string.Format("Leaving  {0}. Return value = {1}", meth, isExpiring));
            return isExpiring;

        }

        /// <summary>
        /// Determines whether the system clock is behind the entitlement issued date - if so it will return true - 
        /// this will tell the calling code to invalidate the product since this suggests the user is trying to activate after
        /// having set the date back.
        /// </summary>
        /// <param name="entitlement">The entitlement being checked.</param>
        /// <returns>whether the date is within range.</returns>
        public bool IsSystemDateInvalid(ISLSEntitlement entitlement)
        {
            string meth = "IsSystemDateInvalid";
            _log.Debug(string.Format("Entering {0}", meth));
            bool isInvalid = false;
            DateTime issuedDate = entitlement.IssuedDate;
            _log.Debug(string.Format("{0} - Entitlement issued date = {1}", meth, entitlement.IssuedDate));
            TimeSpan diff = DateTime.Now.Subtract(issuedDate);
            // The clock must be more than a day behind. Now minus issued of -1.5 days gives Days
            // -1, which is not invalid. A gap of -2.1 days gives Days -2, which is invalid.
            isInvalid = (diff.Days < -1); // NOTE: -1 to avoid potential issues with time zones
            _log.Debug(string.Format("Leaving  {0}. Return value = {1}", meth, isInvalid));
            return isInvalid;

        }
        #endregion as defined in IDocumentValidator interface
    }
}
