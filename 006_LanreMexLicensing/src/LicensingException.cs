/*
 * Defines licensing exceptions derived from AdapterException, so callers can catch licensing
 * failures alone or with other adapter errors.
 */
using System;
using LanreMex.Interfaces;

namespace LanreMex.Licensing
{
    public class LicensingException : AdapterException
    {
        /// <summary>
        /// Forwards null as the inner exception to the two-argument base constructor.
        /// </summary>
        public LicensingException(string message) : base(message, null) { }
        public LicensingException(string message, Exception innerException) : base(message, innerException) { }
    }

    public class ApplicationNotLicensedException : LicensingException
    {
        public ApplicationNotLicensedException(string message) : base(message) { }
        public ApplicationNotLicensedException(string message, Exception innerException) : base(message, innerException) { }
    }
}
