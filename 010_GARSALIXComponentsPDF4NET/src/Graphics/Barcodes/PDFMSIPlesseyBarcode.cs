/*
 * Encodes digits as bars. Initialize sets distinct start and stop characters, enables the check
 * sum, sets no intercharacter gap and fills the symbol table. When enableCheckSum is set,
 * GetCheckSumSymbols returns one or two check characters computed modulo 11; otherwise it returns
 * null.
 */
using GARSALIX.Components.PDF4NET.Graphics.Shapes;
namespace GARSALIX.Components.PDF4NET.Graphics.Barcodes
{
	/// <summary>
	/// Summary description for PDFMSIPlesseyBarcode.
	/// </summary>
	public class PDFMSIPlesseyBarcode:PDFUnidimensionalBarcode
	{
		public PDFMSIPlesseyBarcode():base(){}
		public PDFMSIPlesseyBarcode(string data, double left, double top):base(data,left,top){}
		public PDFMSIPlesseyBarcode(string data):this(data,0,0){}

		protected override void Initialize()
		{
			this.startSymbol='\u00FE';
			this.stopSymbol='\u00FF';
			this.enableCheckSum = true;
			this.allowedSymbols = "0123456789";
			// The gap between characters is zero here, unlike the Pharmacode class, which sets
			// 2.8.
			this.intercharacterGapSize=0;
			// Each entry maps a digit to its value and its byte pattern. The start and stop
			// entries use value 0 and have shorter patterns.
			barcodeSymbols['0']=new Common.BarcodeSymbol('0',0,new byte[]{1,2,1,2,1,2,1,2});
			barcodeSymbols['1']=new Common.BarcodeSymbol('1',1,new byte[]{1,2,1,2,1,2,2,1});
			barcodeSymbols['2']=new Common.BarcodeSymbol('2',2,new byte[]{1,2,1,2,2,1,1,2});
			barcodeSymbols['3']=new Common.BarcodeSymbol('3',3,new byte[]{1,2,1,2,2,1,2,1});
			barcodeSymbols['4']=new Common.BarcodeSymbol('4',4,new byte[]{1,2,2,1,1,2,1,2});
			barcodeSymbols['5']=new Common.BarcodeSymbol('5',5,new byte[]{1,2,2,1,1,2,2,1});
			barcodeSymbols['6']=new Common.BarcodeSymbol('6',6,new byte[]{1,2,2,1,2,1,1,2});
			barcodeSymbols['7']=new Common.BarcodeSymbol('7',7,new byte[]{1,2,2,1,2,1,2,1});
			barcodeSymbols['8']=new Common.BarcodeSymbol('8',8,new byte[]{2,1,1,2,1,2,1,2});
			barcodeSymbols['9']=new Common.BarcodeSymbol('9',9,new byte[]{2,1,1,2,1,2,2,1});
			barcodeSymbols['\u00FE']=new Common.BarcodeSymbol('\u00FE',0,new byte[]{2,1});
			barcodeSymbols['\u00FF']=new Common.BarcodeSymbol('\u00FF',0,new byte[]{1,2,1});
		}
		/// <summary>
		/// Weights run 2,3,...,7 and then wrap back to 2, starting from the rightmost digit. A
		/// remainder of 1 makes 11-1=10, which is written as the two digits "10".
		/// </summary>
		internal protected override char[] GetCheckSumSymbols()
		{
			if(enableCheckSum)
			{
				char[] symbol = new char[1];
				int checkSum=0;
				int coef=2;
				// Example: for data "123", reading from the right gives 3*2+2*3+1*4=16. Then
				// 16%11=5, so the check digit is 11-5=6.
				for(int i=data.Length-1;i>=0;i--)
				{
					int digit=(int)data[i]-(int)'0';
					checkSum+= digit*coef;
					coef++;
					// After weight 7 the weight wraps, so the seventh digit from the right gets
					// weight 2 again.
					if(coef>7)coef=2;
				}
				// A remainder of 0 yields '0' rather than 11. In the else branch, 48 is the
				// character code of '0'.
				if(checkSum%11==0)
					symbol[0]='0';
				else if(checkSum%11==1)
					return new char[]{'1','0'};
				else
					symbol[0]=(char)(48+(11-checkSum%11));
				return symbol;
			}
			else
				return null;
		}
	}
}
