/*
 * Builds a UPC-E barcode from seven digits: a number-system digit of 0 or 1, then six data digits.
 * The check digit comes from the eleven-digit form that Expand rebuilds from those seven. It is
 * shown in the text but not encoded as a symbol of its own. Instead, GetDataToEncode uses the
 * check digit and the number system to pick one of twenty parity rows, and adds that row's offsets
 * to the six encoded digits. ValidateData keeps the first digit to 0 or 1, which keeps the row
 * index below 20.
 */
using System.Text;

using GARSALIX.Components.PDF4NET.Graphics.Barcodes.Common;

namespace GARSALIX.Components.PDF4NET.Graphics.Barcodes
{
	/// <summary>
	/// Represents an UPC-E Barcode.
	/// </summary>
	public class PDFUPCEBarcode : PDFEANBarcode
	{
        #region Class Definition
        /// <summary>
        /// Twenty rows of six offsets, one offset per encoded digit. Rows 0 to 9 serve number
        /// system 0 and rows 10 to 19 serve number system 1, each indexed by the check digit.
        /// </summary>
        private byte[][] parityMask;
		#endregion

		#region Constructors and Initialization

		/// <summary>
		/// Initializes a new instance of the PDFUPCEBarcode class.
		/// </summary>
		public PDFUPCEBarcode()
		{
		}

		/// <summary>
		/// Initializes a new instance of the PDFUPCEBarcode class
		/// with the specified data and position.
		/// </summary>
		/// <param name="data">The data of the barcode.</param>
		/// <param name="left">The left position of the barcode.</param>
		/// <param name="top">The top position of the barcode.</param>
		public PDFUPCEBarcode(string data, double left, double top) : base(data, left, top)
		{
		}

		/// <summary>
		/// Initializes a new instance of the PDFUPCEBarcode class
		/// with the specified data.
		/// </summary>
		/// <param name="data">The data of the barcode.</param>
		public PDFUPCEBarcode(string data) : this(data, 0, 0)
		{
		}

        /// <summary>
        /// Called from constructors in derived classes to initialize the barcode.
        /// </summary>
        protected override void Initialize()
        {
            base.Initialize();

            this.separateCheckDigit = true;
            this.splitData = false;
            // Seven digits in total; Expand and GetDataToEncode both index into data assuming that
            // length.
            this.requiredLength = new int[] { 7 };

            this.parityMask = new byte[][]
			{
				new byte[] { 16, 16, 16, 0, 0, 0 },
				new byte[] { 16, 16, 0, 16, 0, 0 },
				new byte[] { 16, 16, 0, 0, 16, 0 },
				new byte[] { 16, 16, 0, 0, 0, 16 },
				new byte[] { 16, 0, 16, 16, 0, 0 },
				new byte[] { 16, 0, 0, 16, 16, 0 },
				new byte[] { 16, 0, 0, 0, 16, 16 },
				new byte[] { 16, 0, 16, 0, 16, 0 },
				new byte[] { 16, 0, 16, 0, 0, 16 },
				new byte[] { 16, 0, 0, 16, 0, 16 },
				new byte[] { 0, 0, 0, 16, 16, 16 },
				new byte[] { 0, 0, 16, 0, 16, 16 },
				new byte[] { 0, 0, 16, 16, 0, 16 },
				new byte[] { 0, 0, 16, 16, 16, 0 },
				new byte[] { 0, 16, 0, 0, 16, 16 },
				new byte[] { 0, 16, 16, 0, 0, 16 },
				new byte[] { 0, 16, 16, 16, 0, 0 },
				new byte[] { 0, 16, 0, 16, 0, 16 },
				new byte[] { 0, 16, 0, 16, 16, 0 },
				new byte[] { 0, 16, 16, 0, 16, 0 }
			};

            this.barcodeSymbols['\u00FF'] = new BarcodeSymbol('\u00FF', 0, new byte[] { 0, 1, 1, 1, 1, 1, 1 });
		}
		#endregion

        /// <summary>
        /// The text is the seven given digits plus the check symbols computed from the expanded
        /// form; for example "0123453" is followed by the check digit of "01230000045".
        /// </summary>
        protected override string GetBarcodeText()
        {
            string extended = this.Expand(this.data);
            char[] cksSymb = GetCheckSumSymbols(extended);
            string result = new string(cksSymb);

            return data + result;
        }

        protected override string GetBarcodeSymbols()
        {
            string startSym = startSymbol == '\0' || !displayStartStopSymbols
                ? "" : new string(startSymbol, 1);

            string stopSym = stopSymbol == '\0' || !displayStartStopSymbols
                ? "" : new string(stopSymbol, 1);
            
            // The number-system digit is dropped here: only the six data digits are encoded, and
            // the first digit survives only through the choice of parity row.
            string result = startSym 
                + this.GetDataToEncode(this.data.Substring(1))
                + stopSym;

            return result;
        }

        protected override string GetDataToEncode(string originalData)
        {
            StringBuilder builder = new StringBuilder();

            string extended = this.Expand(this.data);
            char[] cksSymb = GetCheckSumSymbols(extended);
            int checkSymbol = cksSymb[0] - '0';
            // A check digit of 7 selects row 7 when data starts with '0', and row 17 when it
            // starts with '1'.
            checkSymbol = (this.data[0] =='0' ? checkSymbol : 10 + checkSymbol);

            byte[] mask = this.parityMask[checkSymbol];

            // The loop indexes mask by position, so originalData must have at most six characters;
            // the check digit is taken from this.data, not from originalData.
            for (int index = 0; index < originalData.Length; index++)
            {
                int digit = originalData[index] - '0';
                builder.Append((char)(digit + mask[index]));
            }

            return builder.ToString();
        }

        private string Expand(string input0)
        {
            string output0 = "";

            // The last digit picks the expansion rule, and every branch yields ten digits, so the
            // result has eleven with the number-system digit. For example "0123450" becomes
            // "01200000345" and "0123454" becomes "01234000005".
            if ((input0[6] == '0') || (input0[6] == '1') || (input0[6] == '2'))
            {
                output0 = input0.Substring(1, 2) + input0.Substring(6, 1) + "0000" + input0.Substring(3, 3);
            }

            if (input0[6] == '3')
            {
                output0 = input0.Substring(1, 3) + "00000" + input0.Substring(4, 2);
            }

            if (input0[6] == '4')
            {
                output0 = input0.Substring(1, 4) + "00000" + input0.Substring(5, 1);
            }

            if ((input0[6] == '5') || (input0[6] == '6') || (input0[6] == '7') || (input0[6] == '8') || (input0[6] == '9'))
            {
                output0 = input0.Substring(1, 5) + "0000" + input0.Substring(6, 1);
            }

            return input0.Substring(0, 1) + output0;
        }

        protected internal override bool ValidateData(string rawData)
        {
            // The base checks run first; only if they pass must the first digit also be 0 or 1,
            // which GetDataToEncode relies on for its row index.
            bool result = base.ValidateData(rawData);

            if (result && rawData[0] != '0' && rawData[0] != '1')
            {
                result = false;
            }

            return result;
        }
	}
}
