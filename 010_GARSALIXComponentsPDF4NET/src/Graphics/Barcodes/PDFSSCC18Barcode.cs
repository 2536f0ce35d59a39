namespace GARSALIX.Components.PDF4NET.Graphics.Barcodes
{
	/// <summary>
	/// Represents a SSCC-18 Barcode.
	/// </summary>
	public class PDFSSCC18Barcode : PDFCode128CBarcode
	{
		#region Constructors and Initialization

		/// <summary>
		/// Initializes a new instance of the PDFSSCC18Barcode class.
		/// </summary>
		public PDFSSCC18Barcode() : base()
		{
		}

		/// <summary>
		/// Initializes a new instance of the PDFSSCC18Barcode class
		/// with the specified data and position.
		/// </summary>
		/// <param name="data">The data of the barcode.</param>
		/// <param name="left">The left position of the barcode.</param>
		/// <param name="top">The top position of the barcode.</param>
		public PDFSSCC18Barcode(string data, double left, double top) : base(data, left, top)
		{
		}

		/// <summary>
		/// Initializes a new instance of the PDFSSCC18Barcode class
		/// with the specified data.
		/// </summary>
		/// <param name="data">The data of the barcode.</param>
		public PDFSSCC18Barcode(string data) : this(data, 0, 0)
		{
		}

        /// <summary>
        /// Called from constructors in derived classes to initialize the barcode.
        /// </summary>
        protected override void Initialize()
        {
            base.Initialize();

            this.allowedSymbols = "0123456789";
            this.requiredLength = new int[] { 17 };
            this.displayCheckSum = true;
            this.enableCheckSum = true;
        }
		#endregion

        /// <summary>
        /// The rightmost data digit gets weight 3, then the weights alternate. For 17 digits this
        /// means the first digit also gets weight 3.
        /// </summary>
        protected internal override char[] GetCheckSumSymbols()
        {
            if (this.enableCheckSum)
            {
                char[] newCheckSyms = new char[1];
                
                int sum = 0;
                bool even = true;

                for (int index = data.Length - 1; index >= 0; index--)
                {
                    int mult = (even ? 3 : 1);
                    int val = data[index] - '0';
                    
                    sum += val*mult;
                    even = !even;
                }

                // Maps a remainder of 0 to '0' rather than to 10.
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

        protected override string GetBarcodeText()
        {
            string cs = "";
            if (this.displayCheckSum)
            {
                char[] newCheckSyms = GetCheckSumSymbols();
                if (newCheckSyms != null)
                {
                    cs = new string(newCheckSyms[0], 1);
                }
            }

            // Only the printed text adds parentheses around the identifier.
            return "(00)" + data + cs;
        }

        /// <summary>
        /// The symbols are FNC1, then identifier "00", the data, and the check digit, in digit
        /// pairs, then the Code 128 check symbol. A null
        /// checksum, which happens when enableCheckSum is false, throws here.
        /// </summary>
        protected override string GetBarcodeSymbols()
        {
            string startSym = startSymbol == '\0' || !displayStartStopSymbols
                ? "" : new string(startSymbol, 1);

            string stopSym = stopSymbol == '\0' || !displayStartStopSymbols
                ? "" : new string(stopSymbol, 1);

            string fnc1Sym = new string('\u00F0', 1);

            char[] newCheckSyms = GetCheckSumSymbols();
            string checkSym = new string(newCheckSyms[0], 1);

            return startSym + GetDataToEncode(fnc1Sym + "00" + data + checkSym) + base.GetCheckSumSymbols()[0] + stopSym;
        }
	}
}
