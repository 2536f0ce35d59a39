using System;

namespace GARSALIX.Components.PDF4NET.Cos
{
    /// <summary>
    /// Used when conflicting PDF objects are involved
    /// </summary>
    public class IncompatiblePDFObjectException : PDFException
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="T:GARSALIX.Components.PDF4NET.Cos.IncompatiblePDFObjectException"/> class, using <paramref name="message"/> as message
        /// </summary>
        /// <param name="message">The message describing the exception.</param>
        public IncompatiblePDFObjectException(string message) : base(message) { }

        /// <summary>
        /// Initializes a new instance of the <see cref="T:GARSALIX.Components.PDF4NET.Cos.IncompatiblePDFObjectException"/> class, using <paramref name="message"/> as message and setting <i>InnerException</i>
        /// </summary>
        /// <param name="innerException">The exception thrown at the above level.</param>
        /// <param name="message">The message describing the exception.</param>
        public IncompatiblePDFObjectException(string message, Exception innerException) : base(message, innerException) { }
    }
}
