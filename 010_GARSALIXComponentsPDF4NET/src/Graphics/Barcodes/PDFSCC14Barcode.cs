namespace GARSALIX.Components.PDF4NET.Graphics.Barcodes
{
	/// <summary>
	/// Represents a SCC-14 Barcode.
	/// </summary>
	public class PDFSCC14Barcode : PDFCode128CBarcode
	{
		#region Constructors and Initialization

		/// <summary>
		/// Initializes a new instance of the PDFSCC14Barcode class.
		/// </summary>
		public PDFSCC14Barcode()
		{
		}

		/// <summary>
		/// Initializes a new instance of the PDFSCC14Barcode class
		/// with the specified data and position.
		/// </summary>
		/// <param name="data">The data of the barcode.</param>
		/// <param name="left">The left position of the barcode.</param>
		/// <param name="top">The top position of the barcode.</param>
		public PDFSCC14Barcode(string data, double left, double top) : base(data, left, top)
		{
		}

		/// <summary>
		/// Initializes a new instance of the PDFSCC14Barcode class
		/// with the specified data.
		/// </summary>
		/// <param name="data">The data of the barcode.</param>
		public PDFSCC14Barcode(string data) : this(data, 0, 0)
		{
		}

        /// <summary>
        /// Called from constructors in derived classes to initialize the barcode.
        /// </summary>
        protected override void Initialize()
        {
            base.Initialize();

            this.allowedSymbols = "0123456789";
            this.requiredLength = new int[] { 13 };
            this.displayCheckSum = true;
            this.enableCheckSum = true;
        }
		#endregion

        /// <summary>
        /// Weights alternate 3,1,3,... from the rightmost data digit, and the check digit brings
        /// the total to a multiple of ten. For example, "0000000000001" gives 1*3 = 3, so the check
        /// digit is 7.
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

                // A remainder of 0 must map to '0'; otherwise 10 - 0 would produce ':'.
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

            // The printed text shows the identifier in parentheses, while the bars encode it
            // without them.
            return "(01)" + data + cs;
        }

        protected override string GetBarcodeSymbols()
        {
            string startSym = startSymbol == '\0' || !displayStartStopSymbols
                ? "" : new string(startSymbol, 1);

            string stopSym = stopSymbol == '\0' || !displayStartStopSymbols
                ? "" : new string(stopSymbol, 1);

            string fnc1Sym = new string('\u00F0', 1);

            char[] newCheckSyms = GetCheckSumSymbols();
            string checkSym = new string(newCheckSyms[0], 1);

            return startSym + GetDataToEncode(fnc1Sym + "01" + data + checkSym) + base.GetCheckSumSymbols()[0] + stopSym;
        }
	}
}
