using System;

namespace GARSALIX.Components.PDF4NET.Cos
{
    /// <summary>
    /// Derives from PDFException, so a handler for PDFException also catches it. Both constructors
    /// only pass their arguments on to the base class.
    /// </summary>
    public class InvalidPasswordException : PDFException
    {
        /// <summary>
        /// Summary description for the InvalidPasswordException constructor.
        /// </summary>
        /// <param name="message"> The message which explains the exception</param>
        public InvalidPasswordException(string message) : base(message) { }

        /// <summary>
        /// Summary description for the InvalidPasswordException constructor. The <paramref name="message"/> param is used to create the message context.
        /// </summary>
        /// <param name="innerException">The exception thrown at the above level.</param>
        /// <param name="message">The detailed message associated with the InvalidPasswordException. </param>
        public InvalidPasswordException(string message, Exception innerException) : base(message, innerException) { }
    }
}
