using System;

namespace GARSALIX.Components.PDF4NET.Cos
{
    /// <summary>
    /// Thrown by the PDFArray constructors when they are given null items. It derives from
    /// PDFException, so a PDFException handler catches it too.
    /// </summary>
    public class InvalidPDFValueException : PDFException
    {
        /// <summary>
        /// Summary description for the InvalidPDFValueException constructor.
        /// </summary>
        /// <param name="message"> The message which explains the exception</param>
        public InvalidPDFValueException(string message) : base(message) { }

        /// <summary>
        /// Summary description for the InvalidPDFValueException constructor. The <paramref name="message"/> param is used to create the message context.
        /// </summary>
        /// <param name="innerException">The exception thrown at the above level.</param>
        /// <param name="message">The detailed message associated with the InvalidPDFValueException. </param>
        public InvalidPDFValueException(string message, Exception innerException) : base(message, innerException) { }
    }
}
