using GARSALIX.Components.PDF4NET.Graphics.Barcodes.Common;

namespace GARSALIX.Components.PDF4NET.Graphics.Barcodes
{
	/// <summary>
	/// Represents a Pharmazentralnummer PZN Barcode.
	/// </summary>
	public class PDFPZNBarcode : PDFCode39Barcode
	{
		#region Constructors and Initialization

		/// <summary>
		/// Initializes a new instance of the PDFPZNBarcode class.
		/// </summary>
		public PDFPZNBarcode() : base()
		{
		}

		/// <summary>
		/// Initializes a new instance of the PDFPZNBarcode class
		/// with the specified data and position.
		/// </summary>
		/// <param name="data">The data of the barcode.</param>
		/// <param name="left">The left position of the barcode.</param>
		/// <param name="top">The top position of the barcode.</param>
		public PDFPZNBarcode(string data, double left, double top) : this()
		{
            this.Data = data;
			this.left = left;
			this.top = top;
		}

		/// <summary>
		/// Initializes a new instance of the PDFPZNBarcode class
		/// with the specified data.
		/// </summary>
		/// <param name="data">The data of the barcode.</param>
		public PDFPZNBarcode(string data) : this(data, 0, 0)
		{
		}

        /// <summary>
        /// Called from constructors in derived classes to initialize the barcode.
        /// </summary>
		protected override void Initialize()
		{
            base.Initialize();

            this.allowedSymbols = "0123456789";
            this.requiredLength = new int[] { 6 };
            this.displayCheckSum = true;
		}
		#endregion

        /// <summary>
        /// The weights start at 2 and rise by one per digit, and the sum is taken mod 11. For
        /// example, 6 digits get weights 2..7. A remainder of 10 has no digit, so null is returned
        /// and no check symbol is printed.
        /// </summary>
        protected internal override char[] GetCheckSumSymbols()
        {
            int checkValue = 0;
            int weight = 2;

            // The sum runs over GetDataToEncode's output, not the raw data, so any prefix that
            // method strips or adds changes the result.
            string dataWithoutCategory = GetDataToEncode(data);

            for (int i = 0; i < dataWithoutCategory.Length; i++)
            {
                BarcodeSymbol barSym = (BarcodeSymbol)barcodeSymbols[dataWithoutCategory[i]];
                checkValue += barSym.CheckValue * weight;
                weight++;
            }

            checkValue %= 11;

            if (checkValue != 10)
            {
                char character = GetSymbolByValue(checkValue);
                // GetSymbolByValue returns '\0' when no symbol has that value, and this is treated
                // the same as remainder 10.
                if (character != '\0')
                {
                    char[] newCheckSyms = new char[1];
                    newCheckSyms[0] = character;
                    return newCheckSyms;
                }
            }

            return null;
        }

        protected override string GetBarcodeSymbols()
        {
            string barSyms = base.GetBarcodeSymbols();
            // A '-' goes in right after the first symbol, the start symbol, so it comes before the
            // digits in the bars. The string must have at least one character.
            barSyms = barSyms.Insert(1, "-");
            return barSyms;
        }

        protected override string GetBarcodeText()
        {
            char cs = '\0';

            if (this.displayCheckSum)
            {
                char[] newCheckSyms = GetCheckSumSymbols();
                if (newCheckSyms != null)
                {
                    cs = newCheckSyms[0];
                }
            }

            // The printed text always carries the "PZN-" prefix, whatever the encoded symbols are.
            string result = "PZN-" + data;

            if (cs != '\0')
            {
                result += cs;
            }

            return result;
        }
	}
}
