/*
 * Adapts the EAN base for nine-digit data. It runs base.Initialize, switches off the separate
 * check digit, splits the data, sets groups of six, and supplies "979" as the prefix through
 * GetDataPrefix.
 */
using GARSALIX.Components.PDF4NET.Graphics.Shapes;

namespace GARSALIX.Components.PDF4NET.Graphics.Barcodes
{
	/// <summary>
	/// Summary description for PDFISMNBarcode.
	/// </summary>
	public class PDFISMNBarcode:PDFEANBarcode
	{
		public PDFISMNBarcode():base(){}
		public PDFISMNBarcode(string data, double left, double top):base(data,left,top){}
		public PDFISMNBarcode(string data):this(data,0,0){}

		protected override void Initialize()
		{
			// base.Initialize runs first so the assignments below replace whatever it set.
			base.Initialize();
			this.separateCheckDigit=false;
			this.splitData=true;
			this.requiredLength=new int[]{9};
			this.groupEncodeCount=6;
			this.groupDisplayCount=6;
		}
		protected override string GetDataPrefix()
		{
			return "979";
		}
	}
}
