/*
 * Defines an exception that wraps another exception and carries either a caller-supplied message
 * or the wrapped exception's message.
 */
using System;

namespace LanreMex.Interfaces
{
    public class AdapterException : Exception
    {
        public const string UnexpectedMessage = "An unexpected error has occurred. Details are in the log file.";

        public AdapterException(string message, Exception innerException)
            : base(message, innerException)
        {

        }
        /// <summary>
        /// Takes its message from the inner exception, so innerException must not be null.
        /// </summary>
        public AdapterException(Exception innerException)
            : base(innerException.Message, innerException)
        {
        }
    }
}
