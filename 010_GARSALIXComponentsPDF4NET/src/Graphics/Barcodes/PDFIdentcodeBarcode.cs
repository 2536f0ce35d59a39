/*
 * Builds an eleven-digit interleaved 2 of 5 barcode whose check digit is shown. GetCheckSumSymbols
 * weights the data digits alternately by 4 and 9, and GetBarcodeText cuts the base text into
 * dotted, space-separated groups.
 */
using GARSALIX.Components.PDF4NET.Graphics.Shapes;

namespace GARSALIX.Components.PDF4NET.Graphics.Barcodes
{
	/// <summary>
	/// Summary description for PDFIdentcodeBarcode.
	/// </summary>
	public class PDFIdentcodeBarcode : PDFCode25InterleavedBarcode
	{
		public PDFIdentcodeBarcode():base(){}
		public PDFIdentcodeBarcode(string data, double left, double top):base(data,left,top){}
		public PDFIdentcodeBarcode(string data):this(data,0,0){}

		protected override void Initialize()
		{
			base.Initialize();
			this.requiredLength=new int[]{11};
			this.displayCheckSum=true;
		}

		internal protected override char[] GetCheckSumSymbols()
		{
			char[] symbol = new char[1];
			int checkSum=0;
			int[] coef = new int[]{4,9};
			// Even indices get weight 4 and odd indices weight 9. For example, a leading 1 then 2
			// contribute 1*4+2*9=22.
			for(int i=0;i<data.Length;i++)
				checkSum+=((int)data[i]-(int)'0')*coef[i%2];
			checkSum%=10;
			// (10-sum)%10 turns a remainder of 0 into 0 instead of 10. A sum of 22 leaves 2 and
			// gives check digit 8.
			checkSum=(10-checkSum)%10;
			symbol[0]=(char)('0'+checkSum);
			return symbol;
		}
		protected override string GetBarcodeText()
		{
			string str = base.GetBarcodeText();
			// The text splits as 2.3 3.3 1. It needs at least 12 characters, otherwise Substring
			// throws ArgumentOutOfRangeException.
			str=str.Substring(0,2)+"."+str.Substring(2,3)+" "+str.Substring(5,3)+"."+
				str.Substring(8,3)+" "+str.Substring(11,1);
			return str;
		}
	}
}
