using GARSALIX.Components.PDF4NET.Graphics.Barcodes;
using GARSALIX.Components.PDF4NET.Graphics;

namespace GARSALIX.Components.PDF4NET.Graphics.Barcodes
{
	/// <summary>
	///		Represents the EAN-13 barcode type.
	/// </summary>
	public class PDFEAN13Barcode : PDFEANBarcode
	{
		#region	Constructors
		/// <summary>
		///		Default constructor.
		/// </summary>
		public PDFEAN13Barcode() :
			base() {}

		/// <summary>
		///		Constructor.
		/// </summary>
		public PDFEAN13Barcode(string data, double left, double top) :
			base(data, left, top) {}

		/// <summary>
		///		Constructor.
		/// </summary>
		public PDFEAN13Barcode(string data) :
			this(data, 0, 0) {}
		#endregion

		#region Overriden methods
		/// <summary>
		///		Initializes the barcode. Must be overriden in subclasses.
		/// </summary>
		protected override void Initialize()
		{
			base.Initialize();
			// EAN-13 prints its leading digit outside the bars, so the check digit stays in the
			// second group.
			this.separateCheckDigit = false;
			this.splitData = true;
			// 12 data digits are entered; the 13th is the computed check digit.
			this.requiredLength = new int[]{12};
			this.groupEncodeCount = 6;
			this.groupDisplayCount = 6;
		}
		#endregion
	}
}
