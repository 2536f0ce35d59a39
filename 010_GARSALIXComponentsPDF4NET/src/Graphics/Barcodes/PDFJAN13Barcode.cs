using GARSALIX.Components.PDF4NET.Graphics.Shapes;

namespace GARSALIX.Components.PDF4NET.Graphics.Barcodes
{
	/// <summary>
	/// Summary description for PDFJAN13Barcode.
	/// </summary>
	public class PDFJAN13Barcode:PDFEANBarcode
	{
		public PDFJAN13Barcode():base(){}
		public PDFJAN13Barcode(string data, double left, double top):base(data,left,top){}
		public PDFJAN13Barcode(string data):this(data,0,0){}

		protected override void Initialize()
		{
			base.Initialize();
			this.separateCheckDigit=false;
			this.splitData=true;
			this.requiredLength=new int[]{10};
			this.groupEncodeCount=6;
			this.groupDisplayCount=6;
		}
		/// <summary>
		/// The two-digit prefix plus the ten required digits gives twelve data digits. With the EAN
		/// check digit that makes thirteen.
		/// </summary>
		protected override string GetDataPrefix()
		{
			return "49";
		}
	}
}
