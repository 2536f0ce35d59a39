/*
 * Sets up a height-modulated barcode for 11- or 13-digit data. After base.Initialize it uses '*'
 * as both start and stop, enables the check sum and fills the digit table. GetCheckSumSymbols adds
 * one digit that brings the digit sum to a multiple of ten, or returns null when the check sum is
 * off.
 */
using GARSALIX.Components.PDF4NET.Graphics.Shapes;

namespace GARSALIX.Components.PDF4NET.Graphics.Barcodes
{
	/// <summary>
	/// Summary description for PDFPlanetBarcode.
	/// </summary>
	public class PDFPlanetBarcode:PDFHeightModulatedBarcode
	{
		public PDFPlanetBarcode():base(){}
		public PDFPlanetBarcode(string data, double left, double top):base(data,left,top){}
		public PDFPlanetBarcode(string data):this(data,0,0){}

		#region Height Modulated Barcode Implementation

		protected override void Initialize()
		{
			base.Initialize();

			this.startSymbol = '*';
			this.stopSymbol = '*';
			this.enableCheckSum = true;
			this.allowedSymbols = "0123456789";
			// The data must be 11 or 13 digits long. The check digit is appended after the data,
			// giving the 12 or 14 digits of a Planet code.
			this.requiredLength = new int[] {11,13};
			// The second argument is each symbol's check value. This class's checksum uses the
			// digit characters directly instead.
			this.barcodeSymbols['0']=new Common.HeightModulatedBarcodeSymbol('0',0x0000,new byte[]{2,2,1,1,1});
			this.barcodeSymbols['1']=new Common.HeightModulatedBarcodeSymbol('1',0x0001,new byte[]{1,1,1,2,2});
			this.barcodeSymbols['2']=new Common.HeightModulatedBarcodeSymbol('2',0x0002,new byte[]{1,1,2,1,2});
			this.barcodeSymbols['3']=new Common.HeightModulatedBarcodeSymbol('3',0x0003,new byte[]{1,1,2,2,1});
			this.barcodeSymbols['4']=new Common.HeightModulatedBarcodeSymbol('4',0x0004,new byte[]{1,2,1,1,2});
			this.barcodeSymbols['5']=new Common.HeightModulatedBarcodeSymbol('5',0x0005,new byte[]{1,2,1,2,1});
			this.barcodeSymbols['6']=new Common.HeightModulatedBarcodeSymbol('6',0x0006,new byte[]{1,2,2,1,1});
			this.barcodeSymbols['7']=new Common.HeightModulatedBarcodeSymbol('7',0x0007,new byte[]{2,1,1,1,2});
			this.barcodeSymbols['8']=new Common.HeightModulatedBarcodeSymbol('8',0x0008,new byte[]{2,1,1,2,1});
			this.barcodeSymbols['9']=new Common.HeightModulatedBarcodeSymbol('9',0x0009,new byte[]{2,1,2,1,1});
			this.barcodeSymbols['*']=new Common.HeightModulatedBarcodeSymbol('*',0x0000,new byte[]{2});
		}
		internal protected override char[] GetCheckSumSymbols()
		{
			if(this.enableCheckSum)
			{
				char[] symbol=new char[1];
				int idx=0;
				// Summing in reverse gives the same total as summing forward. Example: digits
				// 1,2,3 sum to 6, so the check digit is '4'; digits 1,2,3,4 sum to 10, so it is
				// '0'.
				for(int i=data.Length-1;i>=0;i--)
				{
					int dg =((int)data[i])-(int)'0';
					idx += dg;
				}
				// The zero case keeps 10-0 from producing 10, which is not a single digit. 48 is
				// the character code of '0'.
				if(idx%10==0)
					symbol[0]='0';
				else
					symbol[0] = (char)(48+(10-idx%10));
				return symbol;
			}
			else
				return null;
		}

		#endregion
	}
}
