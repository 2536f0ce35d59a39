using System;

namespace GARSALIX.Components.PDF4NET.Graphics.Barcodes
{
    /// <summary>
    /// The exception that is thrown when a barcode couldn't be generated is generated.
    /// </summary>
    public class BarcodeEncodingException : System.ApplicationException
    {
        /// <summary>
        /// Constructs a new instance of this class.
        /// </summary>
        /// <param name="message">The message that describes the current error.</param>
        public BarcodeEncodingException(string message) : base(message){}
    }
}
