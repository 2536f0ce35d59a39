/*
 * Sets up a height-modulated barcode over digits and capital letters, bracketed by '(' and ')'.
 * Each symbol's check value holds two counters, one in its high byte and one in its low byte.
 * GetCheckSumSymbols sums both across the data, reduces each modulo 6, and uses the pair as row
 * and column into arrCheckSymbols to choose one check character. It relies on both tables that
 * Initialize builds.
 */
using GARSALIX.Components.PDF4NET.Graphics.Shapes;

namespace GARSALIX.Components.PDF4NET.Graphics.Barcodes
{
	/// <summary>
	/// Summary description for PDFRM4SCCBarcode.
	/// </summary>
	public class PDFRM4SCCBarcode:PDFHeightModulatedBarcode
	{
		/// <summary>
		/// A 6x6 table indexed [high-byte sum % 6][low-byte sum % 6]. Initialize fills it.
		/// </summary>
		char[][] arrCheckSymbols;

		public PDFRM4SCCBarcode():base(){}
		public PDFRM4SCCBarcode(string data, double left, double top):base(data,left,top){}
		public PDFRM4SCCBarcode(string data):this(data,0,0){}

		#region Height Modulated Barcode Implementation

		protected override void Initialize()
		{
			base.Initialize();
			this.startSymbol = '(';
			this.stopSymbol = ')';
			this.enableCheckSum = true;
			this.allowedSymbols = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ";
			// Each character sits at the row and column equal to its own check value's high and
			// low byte. For example, 'A' is 0x0205 and sits at [2][5], so the chosen check
			// character is the one whose check value matches the reduced sums.
			arrCheckSymbols=new char[][]
				               {new char[]{'Z','U','V','W','X','Y'},
								new char[]{'5','0','1','2','3','4'},
								new char[]{'B','6','7','8','9','A'},
								new char[]{'H','C','D','E','F', 'G'},
								new char[]{'N','I','J','K','L','M'},
								new char[]{'T','O','P','Q','R','S'}
				               };
			// The 36 digits and letters use high bytes 0 to 5 and low bytes 0 to 5, so each pair
			// occurs exactly once. That gives every cell of arrCheckSymbols exactly one character.
			this.barcodeSymbols['0']=new Common.HeightModulatedBarcodeSymbol('0',0x0101,new byte[]{0,0,2,2});
			this.barcodeSymbols['1']=new Common.HeightModulatedBarcodeSymbol('1',0x0102,new byte[]{0,6,3,2});
			this.barcodeSymbols['2']=new Common.HeightModulatedBarcodeSymbol('2',0x0103,new byte[]{0,6,2,3});
			this.barcodeSymbols['3']=new Common.HeightModulatedBarcodeSymbol('3',0x0104,new byte[]{6,0,3,2});
			this.barcodeSymbols['4']=new Common.HeightModulatedBarcodeSymbol('4',0x0105,new byte[]{6,0,2,3});
			this.barcodeSymbols['5']=new Common.HeightModulatedBarcodeSymbol('5',0x0100,new byte[]{6,6,3,3});
			this.barcodeSymbols['6']=new Common.HeightModulatedBarcodeSymbol('6',0x0201,new byte[]{0,3,6,2});
			this.barcodeSymbols['7']=new Common.HeightModulatedBarcodeSymbol('7',0x0202,new byte[]{0,2,0,2});
			this.barcodeSymbols['8']=new Common.HeightModulatedBarcodeSymbol('8',0x0203,new byte[]{0,2,6,3});
			this.barcodeSymbols['9']=new Common.HeightModulatedBarcodeSymbol('9',0x0204,new byte[]{6,3,0,2});
			this.barcodeSymbols['A']=new Common.HeightModulatedBarcodeSymbol('A',0x0205,new byte[]{6,3,6,3});
			this.barcodeSymbols['B']=new Common.HeightModulatedBarcodeSymbol('B',0x0200,new byte[]{6,2,0,3});
			this.barcodeSymbols['C']=new Common.HeightModulatedBarcodeSymbol('C',0x0301,new byte[]{0,3,2,6});
			this.barcodeSymbols['D']=new Common.HeightModulatedBarcodeSymbol('D',0x0302,new byte[]{0,2,3,6});
			this.barcodeSymbols['E']=new Common.HeightModulatedBarcodeSymbol('E',0x0303,new byte[]{0,2,2,0});
			this.barcodeSymbols['F']=new Common.HeightModulatedBarcodeSymbol('F',0x0304,new byte[]{6,3,3,6});
			this.barcodeSymbols['G']=new Common.HeightModulatedBarcodeSymbol('G',0x0305,new byte[]{6,3,2,0});
			this.barcodeSymbols['H']=new Common.HeightModulatedBarcodeSymbol('H',0x0300,new byte[]{6,2,3,0});
			this.barcodeSymbols['I']=new Common.HeightModulatedBarcodeSymbol('I',0x0401,new byte[]{3,0,6,2});
			this.barcodeSymbols['J']=new Common.HeightModulatedBarcodeSymbol('J',0x0402,new byte[]{3,6,0,2});
			this.barcodeSymbols['K']=new Common.HeightModulatedBarcodeSymbol('K',0x0403,new byte[]{3,6,6,3});
			this.barcodeSymbols['L']=new Common.HeightModulatedBarcodeSymbol('L',0x0404,new byte[]{2,0,0,2});
			this.barcodeSymbols['M']=new Common.HeightModulatedBarcodeSymbol('M',0x0405,new byte[]{2,0,6,3});
			this.barcodeSymbols['N']=new Common.HeightModulatedBarcodeSymbol('N',0x0400,new byte[]{2,6,0,3});
			this.barcodeSymbols['O']=new Common.HeightModulatedBarcodeSymbol('O',0x0501,new byte[]{3,0,2,6});
			this.barcodeSymbols['P']=new Common.HeightModulatedBarcodeSymbol('P',0x0502,new byte[]{3,6,3,6});
			this.barcodeSymbols['Q']=new Common.HeightModulatedBarcodeSymbol('Q',0x0503,new byte[]{3,6,2,0});
			this.barcodeSymbols['R']=new Common.HeightModulatedBarcodeSymbol('R',0x0504,new byte[]{2,0,3,6});
			this.barcodeSymbols['S']=new Common.HeightModulatedBarcodeSymbol('S',0x0505,new byte[]{2,0,2,0});
			this.barcodeSymbols['T']=new Common.HeightModulatedBarcodeSymbol('T',0x0500,new byte[]{2,6,3,0});
			this.barcodeSymbols['U']=new Common.HeightModulatedBarcodeSymbol('U',0x0001,new byte[]{3,3,6,6});
			this.barcodeSymbols['V']=new Common.HeightModulatedBarcodeSymbol('V',0x0002,new byte[]{3,2,0,6});
			this.barcodeSymbols['W']=new Common.HeightModulatedBarcodeSymbol('W',0x0003,new byte[]{3,2,6,0});
			this.barcodeSymbols['X']=new Common.HeightModulatedBarcodeSymbol('X',0x0004,new byte[]{2,3,0,6});
			this.barcodeSymbols['Y']=new Common.HeightModulatedBarcodeSymbol('Y',0x0005,new byte[]{2,3,6,0});
			this.barcodeSymbols['Z']=new Common.HeightModulatedBarcodeSymbol('Z',0x0000,new byte[]{2,2,0,0});
			// The start and stop entries carry check value 0x0000, have one-element patterns and
			// are not in allowedSymbols.
			this.barcodeSymbols['(']=new Common.HeightModulatedBarcodeSymbol('(',0x0000,new byte[]{3});
			this.barcodeSymbols[')']=new Common.HeightModulatedBarcodeSymbol(')',0x0000,new byte[]{2});
		}
		internal protected override char[] GetCheckSumSymbols()
		{
			if(this.enableCheckSum)
			{
				char[] symbol=new char[1];
				int idx1=0;
				int idx2=0;
				for(int i=0;i<data.Length;i++)
				{
					Common.HeightModulatedBarcodeSymbol s = (Common.HeightModulatedBarcodeSymbol) barcodeSymbols[data[i]];
					// >>8 takes the high byte and &0x00FF takes the low byte.
					idx1+=s.CheckValue>>8;
					idx2+=s.CheckValue & 0x00FF;
				}
				// Example: "1A" gives '1'=0x0102 and 'A'=0x0205, so idx1=3 and idx2=7%6=1.
				// arrCheckSymbols[3][1] is 'C'.
				idx1%=6;
				idx2%=6;

				symbol[0]=arrCheckSymbols[idx1][idx2];
				
				return symbol;
			}
			else
				return null;
		}

		#endregion
	}
}
