/*
 * Reuses the RM4SCC height-modulated table and check-value setup. It clears the start and stop
 * characters to '\0' and returns null from GetCheckSumSymbols, so no check character is produced.
 */
using GARSALIX.Components.PDF4NET.Graphics.Shapes;

namespace GARSALIX.Components.PDF4NET.Graphics.Barcodes
{
	/// <summary>
	/// Summary description for PDFKixBarcode.
	/// </summary>
	public class PDFKixBarcode:PDFRM4SCCBarcode
	{
		public PDFKixBarcode():base(){}
		public PDFKixBarcode(string data, double left, double top):base(data,left,top){}
		public PDFKixBarcode(string data):this(data,0,0){}

		#region Height modulated barcode implementation
		
		protected override void Initialize()
		{
			base.Initialize();
			this.startSymbol='\0';
			this.stopSymbol='\0';
		}
		/// <summary>
		/// Returns null even though the inherited Initialize sets enableCheckSum to true.
		/// </summary>
		internal protected override char[] GetCheckSumSymbols()
		{
			return null;
		}
		
		#endregion

	}
}
