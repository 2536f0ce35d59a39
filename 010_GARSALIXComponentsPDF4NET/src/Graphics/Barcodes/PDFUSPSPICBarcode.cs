namespace GARSALIX.Components.PDF4NET.Graphics.Barcodes
{
	/// <summary>
	/// Represents a USPS Postal Intelligent Code Barcode
	/// </summary>
    public class PDFUSPSPICBarcode : PDFCode128CBarcode
    {
        #region Constructors and Initialization

        /// <summary>
        /// Initializes a new instance of the PDFUSPSPICBarcode class.
        /// </summary>
        public PDFUSPSPICBarcode()
        {
        }

        /// <summary>
        /// Initializes a new instance of the PDFUSPSPICBarcode class
        /// with the specified data and position.
        /// </summary>
        /// <param name="data">The data of the barcode.</param>
        /// <param name="left">The left position of the barcode.</param>
        /// <param name="top">The top position of the barcode.</param>
        public PDFUSPSPICBarcode(string data, double left, double top) : base(data, left, top)
        {
        }

        /// <summary>
        /// Initializes a new instance of the PDFUSPSPICBarcode class
        /// with the specified data.
        /// </summary>
        /// <param name="data">The data of the barcode.</param>
        public PDFUSPSPICBarcode(string data) : this(data, 0, 0)
        {
        }

        /// <summary>
        /// Called from constructors in derived classes to initialize the barcode.
        /// </summary>
        protected override void Initialize()
        {
            base.Initialize();

            this.allowedSymbols = "0123456789";
            this.requiredLength = new int[] { 21, 29 };
            this.displayCheckSum = true;
            this.enableCheckSum = true;
        }
        #endregion

        #region public & protected methods

        protected override string GetBarcodeText()
        {
            // The text is grouped with the check digit already appended: 4-digit groups when the
            // data starts with "91" or is shorter than 30 characters, or 3,5,4... groups for the 30-character form.
            string dataWithChecksum = this.GetDataForChecksum();
            
            if (dataWithChecksum.StartsWith("91") || dataWithChecksum.Length < 30)
            {
                return dataWithChecksum.Substring(0, 4) + " " +
                    dataWithChecksum.Substring(4, 4) + " " +
                    dataWithChecksum.Substring(8, 4) + " " +
                    dataWithChecksum.Substring(12, 4) + " " +
                    dataWithChecksum.Substring(16, 4) + " " +
                    dataWithChecksum.Substring(20);
            }

            return dataWithChecksum.Substring(0, 3) + " " +
                dataWithChecksum.Substring(3, 5) + " " +
                dataWithChecksum.Substring(8, 4) + " " +
                dataWithChecksum.Substring(12, 4) + " " +
                dataWithChecksum.Substring(16, 4) + " " +
                dataWithChecksum.Substring(20, 4) + " " +
                dataWithChecksum.Substring(24, 4) + " " +
                dataWithChecksum.Substring(28);
        }

        /// <summary>
        /// Starting from index 0, even positions get weight 3 and odd positions weight 1. The final
        /// % 10 turns a result of 10 into 0. For example, "12" gives 3 + 2 = 5, so the check digit
        /// is 5.
        /// </summary>
        protected internal override string GetDataForChecksum()
        {
            string dataToCalculate = data;

            // With a "420" prefix, the first 8 digits are left out of the sum but kept in the
            // returned string.
            if (dataToCalculate.StartsWith("420"))
            {
                // The first 8 digits are discarded for calculating the checksum
                dataToCalculate = dataToCalculate.Substring(8);
            }

            int oddSum = 0;
            int evenSum = 0;

            for (int i = 0; i < dataToCalculate.Length; i++)
            {
                if ((i % 2) == 0)
                {
                    evenSum += 3 * (dataToCalculate[i] - '0');
                }
                else
                {
                    oddSum += dataToCalculate[i] - '0';
                }
            }

            int checkDigit = (oddSum + evenSum) % 10;
            checkDigit = (10 - checkDigit) % 10;

            return data + (char)(checkDigit + '0');
        }

        protected override string GetBarcodeSymbols()
        {
            string startSym = startSymbol == '\0' || !displayStartStopSymbols
                ? "" : new string(startSymbol, 1);

            string stopSym = stopSymbol == '\0' || !displayStartStopSymbols
                ? "" : new string(stopSymbol, 1);

            string fnc1Sym = new string('\u00F0', 1);

            char[] newCheckSyms = GetCheckSumSymbols();
            string dataToEncode = this.GetDataForChecksum();

            // Both the GetDataForChecksum digit and newCheckSyms[0] are encoded, so a null from
            // GetCheckSumSymbols throws here.
            dataToEncode = startSym + fnc1Sym 
                + this.GetDataToEncode(dataToEncode) + newCheckSyms[0] 
                + stopSym;

            return dataToEncode;
        }

        #endregion
    }
}
