using GARSALIX.Components.PDF4NET.Graphics.Barcodes.Common;

namespace GARSALIX.Components.PDF4NET.Graphics.Barcodes
{
	/// <summary>
	/// Represents a PostNet Barcode.
	/// </summary>
	public class PDFPostNetBarcode : PDFHeightModulatedBarcode
	{
        #region Constructors and Initialization

        /// <summary>
		/// Initializes a new instance of the PDFPostNetBarcode class.
		/// </summary>
        public PDFPostNetBarcode()
        {
        }

        /// <summary>
        /// Initializes a new instance of the PDFPostNetBarcode class
        /// with the specified data and position.
        /// </summary>
        /// <param name="data">The data of the barcode.</param>
        /// <param name="left">The left position of the barcode.</param>
        /// <param name="top">The top position of the barcode.</param>
        public PDFPostNetBarcode(string data, double left, double top)
            : base(data, left, top)
        {
        }

        /// <summary>
        /// Initializes a new instance of the PDFPostNetBarcode class
        /// with the specified data.
        /// </summary>
        /// <param name="data">The data of the barcode.</param>
        public PDFPostNetBarcode(string data)
            : this(data, 0, 0)
        {
        }

        /// <summary>
        /// Called from constructors in derived classes to initialize the barcode.
        /// </summary>
        protected override void Initialize()
        {
            base.Initialize();

            this.startSymbol = this.stopSymbol = '*';
            this.enableCheckSum = true;
            this.allowedSymbols = "0123456789";
            this.requiredLength = new int[] { 5, 9, 11 };

            // Every digit has five bars, of which exactly two are full height (the 2s), so each
            // row holds two 2s and three 1s; the index passed as the second argument is the
            // digit's value.
            this.barcodeSymbols['0'] = new HeightModulatedBarcodeSymbol('0', 0, new byte[] { 2, 2, 1, 1, 1 });
            this.barcodeSymbols['1'] = new HeightModulatedBarcodeSymbol('1', 1, new byte[] { 1, 1, 1, 2, 2 });
            this.barcodeSymbols['2'] = new HeightModulatedBarcodeSymbol('2', 2, new byte[] { 1, 1, 2, 1, 2 });
            this.barcodeSymbols['3'] = new HeightModulatedBarcodeSymbol('3', 3, new byte[] { 1, 1, 2, 2, 1 });
            this.barcodeSymbols['4'] = new HeightModulatedBarcodeSymbol('4', 4, new byte[] { 1, 2, 1, 1, 2 });
            this.barcodeSymbols['5'] = new HeightModulatedBarcodeSymbol('5', 5, new byte[] { 1, 2, 1, 2, 1 });
            this.barcodeSymbols['6'] = new HeightModulatedBarcodeSymbol('6', 6, new byte[] { 1, 2, 2, 1, 1 });
            this.barcodeSymbols['7'] = new HeightModulatedBarcodeSymbol('7', 7, new byte[] { 2, 1, 1, 1, 2 });
            this.barcodeSymbols['8'] = new HeightModulatedBarcodeSymbol('8', 8, new byte[] { 2, 1, 1, 2, 1 });
            this.barcodeSymbols['9'] = new HeightModulatedBarcodeSymbol('9', 9, new byte[] { 2, 1, 2, 1, 1 });
            // Start and stop share the '*' symbol, a single full-height bar whose value of 0 is
            // never used by the checksum below.
            this.barcodeSymbols['*'] = new HeightModulatedBarcodeSymbol('*', 0, new byte[] { 2 });
        }
        #endregion

        /// <summary>
        /// The check digit makes the digit sum a multiple of ten. For example, data "12345" sums to
        /// 15, and 10 - 5 gives '5'. Null is returned when checksums are off.
        /// </summary>
        protected internal override char[] GetCheckSumSymbols()
        {
            if (this.enableCheckSum)
            {
                char[] newCheckSyms = new char[1];
                
                int sum = 0;

                for (int index = data.Length - 1; index >= 0; index--)
                {
                    int val = data[index] - '0';
                    sum += val;
                }

                // Without this branch a sum ending in 0 would give 10 - 0 = 10 and produce ':'
                // instead of a digit.
                if ((sum % 10) == 0)
                {
                    newCheckSyms[0] = '0';
                }
                else
                {
                    newCheckSyms[0] = (char)('0' + (10 - (sum % 10)));
                }

                return newCheckSyms;
            }

            return null;
        }
	}
}
