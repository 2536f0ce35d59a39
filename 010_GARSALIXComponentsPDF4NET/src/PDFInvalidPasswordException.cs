using System;

namespace GARSALIX.Components.PDF4NET
{
    /// <summary>
    /// The exception that is thrown when an attempt is made to open
    /// a password-protected PDF document without providing the right password.
    /// </summary>    
    public class PDFInvalidPasswordException : PDFException
    {
        #region Constructors
        /// <summary>
        /// Initializes a new instance of the PDFInvalidPasswordException.
        /// </summary>
        /// <param name="message">The message that describes the error.</param>
        public PDFInvalidPasswordException(string message) : base(message) { }

        /// <summary>
        /// Initializes a new instance of the PDFInvalidPasswordException.
        /// </summary>
        /// <param name="message">The message that describes the error.</param>
        /// <param name="innerException">The exception that is the cause of
        /// the current exception or a null reference (Nothing in Visual Basic) if no
        /// inner exception is specified.</param>
        public PDFInvalidPasswordException(string message, Exception innerException) : base(message, innerException) { }
        #endregion
    }
}
