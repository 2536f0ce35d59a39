using System.Text;
using GARSALIX.Components.PDF4NET.Graphics.Barcodes;
using GARSALIX.Components.PDF4NET.Graphics;

namespace GARSALIX.Components.PDF4NET.Graphics.Barcodes
{
	/// <summary>
	///		Represents the EAN-8 barcode type.
	/// </summary>
	public class PDFEAN8Barcode : PDFEANBarcode
	{
		#region	Constructors
		/// <summary>
		///		Default constructor.
		/// </summary>
		public PDFEAN8Barcode() :
			base() {}

		/// <summary>
		///		Constructor.
		/// </summary>
		public PDFEAN8Barcode(string data, double left, double top) :
			base(data, left, top) {}

		/// <summary>
		///		Constructor.
		/// </summary>
		public PDFEAN8Barcode(string data) :
			this(data, 0, 0) {}
		#endregion

		#region	Overriden methods
		/// <summary>
		///		Initializes the barcode. Must be overriden in subclasses.
		/// </summary>
		protected override void Initialize()
		{
			base.Initialize();
			// EAN-8 has no leading parity digit; all eight digits appear in the two groups of
			// four.
			this.separateCheckDigit = false;
			this.splitData = true;
			this.requiredLength = new int[]{7};
			this.groupEncodeCount = 4;
			this.groupDisplayCount = 4;
		}

		/// <summary>
		///		Returns the first data digit. The first data digit will be displayed outside of the barcode
		///		only if the <see cref="PDFUnidimensionalBarcode.DataDisplayLocation"/> property is set to
		///		<see cref="BarcodeTextLocation.AboveEmbedded"/> or
		///		<see cref="BarcodeTextLocation.BelowEmbedded"/>. Otherwise, it will be displayed as a part
		///		of the data to be encoded. Returns an empty string by default.
		/// </summary>
		/// <returns>The first data digit. That digit won't be displayed</returns>
		protected override string GetFirstDigit()
		{
			// An empty first digit adds no width and shifts nothing: all digits are drawn inside
			// the bars.
			return("");
		}

		/// <summary>
		///		Returns the data to be encoded.
		/// </summary>
		protected override string GetDataToEncode(string originalData)
		{
			StringBuilder sb = new StringBuilder();

			// Digits 0-9 select the left-half A patterns directly; EAN-8 uses no parity variation.
			for (int i=0; i<4; i++)
				sb.Append((char)(originalData[i] - '0'));

			sb.Append(this.middleSymbol);
			sb.Append(originalData.Substring(4));
			
			return(sb.ToString());
		}
		#endregion
	}
}
