using System;

namespace GARSALIX.Components.PDF4NET
{
    /// <summary>
    /// Summary description for the PDFException class.
    /// </summary>
    public class PDFException : ApplicationException
    {
        /// <summary>
        /// Summary description for the PDFException constructor.  
        /// </summary>
        public PDFException(string message) : base(message) { }

        /// <summary>
        /// Initializes a new instance of the <see cref="T:GARSALIX.Components.PDF4NET.PDFException"/> class, using <paramref name="message"/> as message and setting <i>InnerException</i>.
        /// </summary>
        /// <param name="innerException">The exception thrown at the above level.</param>
        /// <param name="message">The message describing the exception.</param>
        public PDFException(string message, Exception innerException) : base(message, innerException) { }
    }
}
