using GARSALIX.Components.PDF4NET.Graphics.Barcodes.Common;

namespace GARSALIX.Components.PDF4NET.Graphics.Barcodes
{
	/// <summary>
	/// Represents a USPS FIM Barcode.
	/// </summary>
	public class PDFUSPSFIMBarcode : PDFUnidimensionalBarcode
	{

		#region Constructors and Initialization

		/// <summary>
		/// Initializes a new instance of the PDFUSPSFIMBarcode class.
		/// </summary>
		public PDFUSPSFIMBarcode()
        {
        }

        /// <summary>
        /// Initializes a new instance of the PDFUSPSFIMBarcode class
        /// with the specified data and position.
        /// </summary>
        /// <param name="data">The data of the barcode.</param>
        /// <param name="left">The left position of the barcode.</param>
        /// <param name="top">The top position of the barcode.</param>
        public PDFUSPSFIMBarcode(string data, double left, double top)
            : base(data, left, top)
        {
        }

        /// <summary>
        /// Initializes a new instance of the PDFUSPSFIMBarcode class
        /// with the specified data.
        /// </summary>
        /// <param name="data">The data of the barcode.</param>
        public PDFUSPSFIMBarcode(string data)
            : this(data, 0, 0)
        {
        }

        /// <summary>
        /// Called from constructors in derived classes to initialize the barcode.
        /// </summary>
        protected override void Initialize()
        {
            // There are no start or stop symbols, no checksum, and no gaps; the code is exactly
            // one letter, A-D, drawn as bar/space widths.
            this.startSymbol = '\0';
            this.stopSymbol = '\0';

            this.enableCheckSum = false;
            this.displayCheckSum = false;

            this.allowedSymbols = "ABCD";
            this.intercharacterGapSize = 0;
            // A length of 1 means only a single letter is accepted.
            this.requiredLength = new int[] { 1 };
            this.dataDisplayLocation = BarcodeTextLocation.None;

            this.barcodeSymbols['A'] = new BarcodeSymbol('A', 0, new byte[] { 1, 1, 1, 5, 1, 5, 1, 1, 1 });
            this.barcodeSymbols['B'] = new BarcodeSymbol('B', 1, new byte[] { 1, 3, 1, 1, 1, 3, 1, 1, 1, 3, 1 });
            this.barcodeSymbols['C'] = new BarcodeSymbol('C', 2, new byte[] { 1, 1, 1, 3, 1, 3, 1, 3, 1, 1, 1 });
            this.barcodeSymbols['D'] = new BarcodeSymbol('D', 3, new byte[] { 1, 1, 1, 1, 1, 3, 1, 3, 1, 1, 1, 1, 1 });
        }
		#endregion
    }
}
