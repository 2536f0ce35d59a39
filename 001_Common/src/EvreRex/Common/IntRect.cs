/*
 * Integer rectangle copied from a Rectangle, with its width and height stored in nWidth and
 * nHeight.
 */
namespace EvreRex.Common
{
	using System.Drawing;

	public struct IntRect
	{
		public int X;
		public int Y;
		public int nWidth;
		public int nHeight;

		public static IntRect FromRectangle(Rectangle aRect)
		{
			IntRect rectangle;
			rectangle.X = aRect.X;
			rectangle.Y = aRect.Y;
			rectangle.nHeight = aRect.Height;
			rectangle.nWidth = aRect.Width;
			return rectangle;
		}
	}
}
