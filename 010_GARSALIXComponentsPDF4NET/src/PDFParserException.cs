using System;

namespace GARSALIX.Components.PDF4NET
{
	/// <summary>
	/// This exception is thrown when there is an error while parsing a PDF document.
	/// </summary>
    public class PDFParserException : ApplicationException
	{
		/// <summary>
		/// Creates a new instance of the <see cref="PDFParserException"/> class.
		/// </summary>
		/// <param name="message">A text message providing information about this exception.</param>
		public PDFParserException(string message) : base(message) { }
		/// <summary>
		/// Creates a new instance of the <see cref="PDFParserException"/> class.
		/// </summary>
		/// <param name="message">A text message providing information about this exception.</param>
		/// <param name="innerException">The exception that occured which resulted in <em>this</em> exception.</param>
        public PDFParserException(string message, Exception innerException) : base(message, innerException) { }
	}
}
