namespace GARSALIX.Components.PDF4NET.Graphics.Barcodes
{
	// The symbologies below are declared with what the barcodes built on them use. Their symbol
	// tables and encodation rules are the work of the barcode issue (issue 11); until then their
	// symbol tables are empty and nothing is drawn for their data.

	/// <summary>Code 128 with code set A.</summary>
	public class PDFCode128ABarcode : PDFCode128Barcode
	{
		public PDFCode128ABarcode() { isMixedBarcode = false; }
		public PDFCode128ABarcode(string data, double left, double top) : this() { Data = data; this.left = left; this.top = top; }
	}

	/// <summary>Code 128 with code set B.</summary>
	public class PDFCode128BBarcode : PDFCode128Barcode
	{
		public PDFCode128BBarcode() { isMixedBarcode = false; }
		public PDFCode128BBarcode(string data, double left, double top) : this() { Data = data; this.left = left; this.top = top; }
	}

	/// <summary>Code 128 with code set C (digit pairs).</summary>
	public class PDFCode128CBarcode : PDFCode128Barcode
	{
		public PDFCode128CBarcode() { isMixedBarcode = false; }
		public PDFCode128CBarcode(string data, double left, double top) : this() { Data = data; this.left = left; this.top = top; }
	}

	/// <summary>Code 2 of 5.</summary>
	public class PDFCode25Barcode : PDFUnidimensionalBarcode
	{
		public PDFCode25Barcode() { }
		public PDFCode25Barcode(string data, double left, double top) : base(data, left, top) { }

		protected override void Initialize()
		{
			allowedSymbols = "0123456789";
			wideToNarrowRatio = 3;
		}
	}

	/// <summary>Interleaved 2 of 5.</summary>
	public class PDFCode25InterleavedBarcode : PDFUnidimensionalBarcode
	{
		public PDFCode25InterleavedBarcode() { }
		public PDFCode25InterleavedBarcode(string data, double left, double top) : base(data, left, top) { }

		protected override void Initialize()
		{
			allowedSymbols = "0123456789";
			wideToNarrowRatio = 3;
		}
	}

	/// <summary>Code 39.</summary>
	public class PDFCode39Barcode : PDFUnidimensionalBarcode
	{
		public PDFCode39Barcode() { }
		public PDFCode39Barcode(string data, double left, double top) : base(data, left, top) { }

		protected override void Initialize()
		{
			startSymbol = '*';
			stopSymbol = '*';
			allowedSymbols = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ-. $/+%";
			wideToNarrowRatio = 3;
			intercharacterGapSize = 1;
		}
	}
}
