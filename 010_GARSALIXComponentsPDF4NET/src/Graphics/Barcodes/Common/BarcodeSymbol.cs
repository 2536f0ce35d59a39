/*
 * Holds one character of a linear barcode with its check value and an array of bar and space
 * widths, and measures that character in narrow-module units.
 */
namespace GARSALIX.Components.PDF4NET.Graphics.Barcodes.Common
{
	internal class BarcodeSymbol
	{
		protected char symbol;
		protected int checkValue;
		protected byte[] bars;
		public BarcodeSymbol()
		{
		}
		public BarcodeSymbol(char symbol, int checkValue, byte[] bars)
		{
			this.symbol = symbol;
			this.checkValue = checkValue;
			this.bars = bars;
		}
		public char Symbol
		{
			get
			{
				return symbol;
			}
			set
			{
				symbol = value;
			}
		}
		public int CheckValue
		{
			get
			{
				return checkValue;
			}
			set
			{
				checkValue = value;
			}
		}
		public byte[] Bars
		{
			get
			{
				return bars;
			}
			set
			{
				bars = value;
			}
		}
		public virtual double GetWidth(double wideToNarrowRatio)
		{
			double width = 0.0d;
			double narrowWidth = 1.0d;
			if ((bars != null))
			{
				// At ratio 1 the stored widths are summed; otherwise any element over 1 counts as
				// one wide bar, so bars {1,2,1} give 4 at ratio 1 and 5 at ratio 3.
				if ((wideToNarrowRatio == 1.0d))
				{
					for (int k = 0; (k < bars.Length); k++)
					{
						width = (width + bars[k]);
					}
				}
				else
				{
					for (int m = 0; (m < bars.Length); m++)
					{
						if ((bars[m] > 1))
						{
							width = (width + (wideToNarrowRatio * narrowWidth));
						}
						else
						{
							width = (width + narrowWidth);
						}
					}
				}
			}
			return width;
		}
	}
}
