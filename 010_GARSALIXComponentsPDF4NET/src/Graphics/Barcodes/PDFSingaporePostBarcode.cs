namespace GARSALIX.Components.PDF4NET.Graphics.Barcodes
{
	/// <summary>
	/// Represents a Singapore Post Barcode.
	/// </summary>
	public class PDFSingaporePostBarcode : PDFRM4SCCBarcode
	{
        #region Constructors and Initialization

        /// <summary>
		/// Initializes a new instance of the PDFSingaporePostBarcode class.
		/// </summary>
        public PDFSingaporePostBarcode()
        {
        }

        /// <summary>
        /// Initializes a new instance of the PDFSingaporePostBarcode class
        /// with the specified data and position.
        /// </summary>
        /// <param name="data">The data of the barcode.</param>
        /// <param name="left">The left position of the barcode.</param>
        /// <param name="top">The top position of the barcode.</param>
        public PDFSingaporePostBarcode(string data, double left, double top)
            : base(data, left, top)
        {
        }

        /// <summary>
        /// Initializes a new instance of the PDFSingaporePostBarcode class
        /// with the specified data.
        /// </summary>
        /// <param name="data">The data of the barcode.</param>
        public PDFSingaporePostBarcode(string data)
            : this(data, 0, 0)
        {
        }
        #endregion
    }
}
