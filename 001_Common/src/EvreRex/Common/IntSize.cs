/*
 * Integer width/height pair copied from a Size into nWidth and nHeight.
 */
namespace EvreRex.Common
{
	using System.Drawing;

	public struct IntSize
	{
		public int nWidth;
		public int nHeight;

		public static IntSize FromSize(Size s)
		{
			IntSize size;
			size.nWidth = s.Width;
			size.nHeight = s.Height;
			return size;
		}
	}
}
