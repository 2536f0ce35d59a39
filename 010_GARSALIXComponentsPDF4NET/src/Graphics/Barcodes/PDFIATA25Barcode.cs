/*
 * Sets up a digits-only Code 2 of 5 variant. Initialize does not call base.Initialize, so each
 * setting this class uses is assigned here: the start and stop characters, the allowed digits, a
 * wide-to-narrow ratio of 2 and the symbol table.
 */
using GARSALIX.Components.PDF4NET.Graphics.Shapes;

namespace GARSALIX.Components.PDF4NET.Graphics.Barcodes
{
	/// <summary>
	/// Summary description for PDFIATA25Barcode.
	/// </summary>
	public class PDFIATA25Barcode : PDFCode25Barcode
	{
		public PDFIATA25Barcode():base(){}
		public PDFIATA25Barcode(string data, double left, double top):base(data,left,top){}
		public PDFIATA25Barcode(string data):this(data,0,0){}

		protected override void Initialize()
		{
			// Both start and stop characters are outside allowedSymbols. The last two table
			// entries give them their patterns.
			this.startSymbol = '\u00FE';
			this.stopSymbol = '\u00FF';
			this.allowedSymbols = "0123456789";
			this.wideToNarrowRatio = 2;
			// Each entry maps a character to its numeric value and its byte pattern. The start and
			// stop entries both use value 0.
			barcodeSymbols['0']=new Common.BarcodeSymbol('0',0,new byte[]{1,1,1,1,2,1,2,1,1});
			barcodeSymbols['1']=new Common.BarcodeSymbol('1',1,new byte[]{2,1,1,1,1,1,1,1,2});
			barcodeSymbols['2']=new Common.BarcodeSymbol('2',2,new byte[]{1,1,2,1,1,1,1,1,2});
			barcodeSymbols['3']=new Common.BarcodeSymbol('3',3,new byte[]{2,1,2,1,1,1,1,1,1});
			barcodeSymbols['4']=new Common.BarcodeSymbol('4',4,new byte[]{1,1,1,1,2,1,1,1,2});
			barcodeSymbols['5']=new Common.BarcodeSymbol('5',5,new byte[]{2,1,1,1,2,1,1,1,1});
			barcodeSymbols['6']=new Common.BarcodeSymbol('6',6,new byte[]{1,1,2,1,2,1,1,1,1});
			barcodeSymbols['7']=new Common.BarcodeSymbol('7',7,new byte[]{1,1,1,1,1,1,2,1,2});
			barcodeSymbols['8']=new Common.BarcodeSymbol('8',8,new byte[]{2,1,1,1,1,1,2,1,1});
			barcodeSymbols['9']=new Common.BarcodeSymbol('9',9,new byte[]{1,1,2,1,1,1,2,1,1});
			barcodeSymbols['\u00FE']=new Common.BarcodeSymbol('\u00FE',0,new byte[]{1,1,1});
			barcodeSymbols['\u00FF']=new Common.BarcodeSymbol('\u00FF',0,new byte[]{2,1,1});
		}

	}
}
