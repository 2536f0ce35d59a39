/*
 * Draws a barcode from a whole number. GetDataToEncode rewrites the number as a string of '0' and
 * '1' characters, DrawSymbol draws each one as a single wide or narrow bar, and ValidateData
 * limits the number to 3 through 131070. Initialize sets no start or stop character, an
 * x-dimension of 1.44, a ratio of 3 and a spacing of 2.8, which WideToNarrowRatio and BarSpacing
 * expose.
 */
using GARSALIX.Components.PDF4NET.Graphics.Shapes;
using System.Text;

namespace GARSALIX.Components.PDF4NET.Graphics.Barcodes
{
	/// <summary>
	/// Summary description for PDFPharmacodeBarcode.
	/// </summary>
	public class PDFPharmacodeBarcode : PDFUnidimensionalBarcode 
	{
		/// <summary>
		/// Multiplies xDim for any bar whose first pattern element exceeds 1. Initialize sets it to
		/// 3.
		/// </summary>
		protected double wideToNarrowRatio;
		#region Constructors

		public PDFPharmacodeBarcode():base(){}
		/// <summary>
		/// Chains to the parameterless constructor instead of the base data constructor, then sets
		/// Data, left and top itself.
		/// </summary>
		public PDFPharmacodeBarcode(string data, double left, double top):this()
		{
			this.Data = data;
			this.left=left;
			this.top=top;
		}
		public PDFPharmacodeBarcode(string data):this(data,0,0){}

		#endregion

		#region Attributes

		public double WideToNarrowRatio
		{
			get
			{
				return wideToNarrowRatio;
			}
			set
			{
				wideToNarrowRatio = value;
			}
		}
		/// <summary>
		/// Reads and writes the inherited intercharacterGapSize.
		/// </summary>
		public double BarSpacing
		{
			get
			{
				return this.intercharacterGapSize;
			}
			set
			{
				this.intercharacterGapSize = value;
			}
		}

		#endregion

		#region Barcode Implementation
		
		protected override void Initialize()
		{
			this.startSymbol = '\0';
			this.stopSymbol = '\0';
			this.xDimension = 1.44f;
			this.wideToNarrowRatio = 3;
			this.intercharacterGapSize = 2.8f;
			this.allowedSymbols = "0123456789";
			this.barcodeSymbols['0']=new Common.BarcodeSymbol('0',0,new byte[]{3});
			this.barcodeSymbols['1']=new Common.BarcodeSymbol('1',1,new byte[]{1});
		}
		/// <summary>
		/// Draws one bar at left+x and returns how far x advanced. The symbol's pattern value only
		/// selects wide or narrow; the wide width comes from wideToNarrowRatio, not from the 3 in
		/// the '0' pattern.
		/// </summary>
		internal override double DrawSymbol(char c,double x,double top, double yDim, double xDim)
		{
			Common.BarcodeSymbol symbol = (Common.BarcodeSymbol) barcodeSymbols[c];
			double width=x;
			x=left+x;
			if(symbol.Bars[0]>1)
			{
				// Half of barWidthReduction is added to the start and the full amount is taken
				// from the width, so the trimmed bar stays centred in its slot.
				graphics.FillRect(x+barWidthReduction/2,top,xDim*wideToNarrowRatio-barWidthReduction,yDim,barColor);
				x=x+xDim*wideToNarrowRatio;
			}
			else
			{
				graphics.FillRect(x+barWidthReduction/2,top,xDim-barWidthReduction,yDim,barColor);
				x=x+xDim;
			}
			// x began at left+width, so this equals the bar's full slot width, e.g. xDim*3 for a
			// wide bar.
			return x-left-width;
		}
		/// <summary>
		/// Builds the digits from the right. An even value inserts '0' and continues with (n-2)/2;
		/// an odd value inserts '1' and continues with (n-1)/2. Example: 5 is odd, giving "1" and
		/// 2; 2 is even, giving "01" and 0, which ends the loop. That is a wide bar then a narrow
		/// one.
		/// </summary>
		protected override string GetDataToEncode(string originalData)
		{
			StringBuilder sb = new StringBuilder();
			int num = int.Parse(originalData);
			while(num!=0)
			{
				if(num%2==0)
				{
					sb.Insert(0,"0");
					num = (num-2)/2;
				}
				else
				{
					sb.Insert(0,"1");
					num = (num-1)/2;
				}
			}
			return sb.ToString();
		}
		internal protected override bool ValidateData(string rawData)
		{
			// The range check runs only if base validation passes, so int.Parse sees text the base
			// already accepted.
			bool ret_val = base.ValidateData(rawData);
			if(ret_val)
			{
				int num=int.Parse(rawData);
				// Both bounds are inclusive.
				ret_val = (num>=3 && num<=131070)?true:false;
			}
			return ret_val;
		}

		#endregion

	}
}
