namespace Sage.Migration.Utils
{
    using System;

    /// <summary>
    /// Represents any error that occurs while processing the migration key file
    /// </summary>
    public class MigrationKeyFileException : Exception
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="MigrationKeyFileException"/> class.
        /// </summary>
        public MigrationKeyFileException()
        {
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="MigrationKeyFileException"/> class.
        /// </summary>
        /// <param name="message">The message that describes the error.</param>
        public MigrationKeyFileException(string message)
            : base(message)
        {
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="MigrationKeyFileException"/> class.
        /// </summary>
        /// <param name="message">The message that describes the error.</param>
        /// <param name="inner">The inner exception.</param>
        public MigrationKeyFileException(string message, Exception inner)
            : base(message, inner)
        {
        }
    }
}
