namespace GARSALIX.Components.PDF4NET.Graphics.Barcodes
{
	/// <summary>
	/// Represents an UPC-A Barcode.
	/// </summary>
	public class PDFUPCABarcode : PDFEANBarcode
	{
		#region Constructors and Initialization

		/// <summary>
		/// Initializes a new instance of the PDFUPCABarcode class.
		/// </summary>
		public PDFUPCABarcode()
		{
		}

		/// <summary>
		/// Initializes a new instance of the PDFUPCABarcode class
		/// with the specified data and position.
		/// </summary>
		/// <param name="data">The data of the barcode.</param>
		/// <param name="left">The left position of the barcode.</param>
		/// <param name="top">The top position of the barcode.</param>
		public PDFUPCABarcode(string data, double left, double top) : base(data, left, top)
		{
		}

		/// <summary>
		/// Initializes a new instance of the PDFUPCABarcode class
		/// with the specified data.
		/// </summary>
		/// <param name="data">The data of the barcode.</param>
		public PDFUPCABarcode(string data) : this(data, 0, 0)
		{
		}

        /// <summary>
        /// Called from constructors in derived classes to initialize the barcode.
        /// </summary>
        protected override void Initialize()
        {
            base.Initialize();

            this.separateCheckDigit = true;
            this.splitData = true;
            // This takes 11 digits. The groups encode 6 and display 5, which fits the 12 digits
            // made by the leading '0' added below.
            this.requiredLength = new int[] { 11 };
            this.groupEncodeCount = 6;
            this.groupDisplayCount = 5;
        }
		#endregion

        /// <summary>
        /// The printed text is the 11 data digits plus the check digit. With enableCheckSum false
        /// the text is just the data.
        /// </summary>
        protected override string GetBarcodeText()
        {
            char[] cksSymb = null;
            string result = "";

            if (enableCheckSum)
            {
                cksSymb = GetCheckSumSymbols();
                result += cksSymb[0];
            }

            return data + result;
        }

        protected override string GetBarcodeSymbols()
        {
            string startSym = startSymbol == '\0' || !displayStartStopSymbols
                ? "" : new string(startSymbol, 1);

            string stopSym = stopSymbol == '\0' || !displayStartStopSymbols
                ? "" : new string(stopSymbol, 1);

            // The encoded digits come from the printed text, so they always include the check
            // digit when checksums are on.
            string dt = GetBarcodeText();

            // Including a '0' before the first digit for allowing
            // EANBarcodes to store data in the same format
            string result = startSym + GetDataToEncode('0' + dt) + stopSym;

            return result;
        }
	}
}
