using GARSALIX.Components.PDF4NET.Graphics.Barcodes;
using GARSALIX.Components.PDF4NET.Graphics;

namespace GARSALIX.Components.PDF4NET.Graphics.Barcodes
{
	/// <summary>
	///		Represents the FedEx Ground 96 barcode format.
	/// </summary>
	public class PDFFedExGround96Barcode : PDFCode128CBarcode
	{
		/// <summary>
		///		Default constructor.
		/// </summary>
		public PDFFedExGround96Barcode() :
			base() {}
		
		/// <summary>
		///		Constructor.
		/// </summary>
		public PDFFedExGround96Barcode(string data, double left, double top) :
			base(data, left, top) {}
			
		/// <summary>
		///		Constructor.
		/// </summary>
		public PDFFedExGround96Barcode(string data) :
			this(data, 0, 0) {}
			
		/// <summary>
		///		Initializes the barcode. Must be overriden in subclasses.
		/// </summary>
		protected override void Initialize()
		{
			base.Initialize();
			this.allowedSymbols = "0123456789";
			this.requiredLength = new int[]{21};
			this.displayCheckSum = true;
			this.enableCheckSum = true;
		}
		
		/// <summary>
		///		Returns the data to be encoded.
		/// </summary>
		/// <returns>The data to be encoded.</returns>
		protected override string GetBarcodeText()
		{
			string data = GetDataForChecksum();
			// Splits the 22 digits for display as "(7) 7 8", e.g. "(1234567) 8901234 56789012".
			return("(" + data.Substring(0, 7) + ") " + data.Substring(7, 7) + " " + data.Substring(14));
		}

		/// <summary>
		///		Returns the data to be included in the checksum calculation.
		/// </summary>
		/// <returns>The data to be included in the checksum calculation.</returns>
		internal protected override string GetDataForChecksum()
		{
			// Only positions 7-20 count toward this inner check digit; data must be exactly 21
			// digits or Substring throws.
			string subData = this.data.Substring(7, 14); 
			int odd = 0;
			int even = 0;
			for (int i=0; i<subData.Length; i++)
			{
				if ((i % 2) == 0)
					odd += (subData[i] - '0');
				else
					even += 3 * (subData[i]-'0');
			}

			int subCheckDigit = (odd + even) % 10;
			// The final % 10 maps a sum that ends in 0 to check digit 0 rather than 10.
			subCheckDigit = (10 - subCheckDigit) % 10;
			return(data + (char)(subCheckDigit + '0'));
		}

		/// <summary>
		///		Returns the barcode symbols to be encoded.
		/// </summary>
		/// <returns>The barcode symbols to be encoded.</returns>
		protected override string GetBarcodeSymbols()
		{
			string startChar = this.startSymbol == '\0' || !this.displayStartStopSymbols ? "" : new string(this.startSymbol, 1);
			string stopChar = this.stopSymbol == '\0' || !this.displayStartStopSymbols ? "" :  new string(this.stopSymbol, 1);
			// 0xF0 is placed between the start symbol and the encoded digits; it is a symbol table
			// key, not data.
			string specialSymbol = new string((char)0xF0, 1);

			char[] checkSumValues = GetCheckSumSymbols();
			
			string checkSumData = GetDataForChecksum();
			// The symbol sequence ends with the base class check symbol computed over all encoded
			// data, followed by the stop symbol.
			checkSumData = startChar + specialSymbol + GetDataToEncode(checkSumData) + checkSumValues[0] + stopChar;
			return(checkSumData);
		}
	}
}
