/*
 * Gives a symbol whose width depends only on its element count.
 */
namespace GARSALIX.Components.PDF4NET.Graphics.Barcodes.Common
{
	internal class UniformWidthBarcodeSymbol : BarcodeSymbol
	{
		public UniformWidthBarcodeSymbol()
		{
		}
		public UniformWidthBarcodeSymbol(char symbol, int checkValue, byte[] bars) : base(symbol, checkValue, bars)
		{
		}
		public override double GetWidth(double wideToNarrowRatio)
		{
			double width = 0.0d;
			if ((bars != null))
			{
				// Ignores the ratio: n elements give 2n-1, so 4 give 7.
				width = ((2.0d * bars.Length) - 1.0d);
			}
			return width;
		}
	}
}
