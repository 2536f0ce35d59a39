/*
 * Plain integer X/Y pair, copied field by field from a Point.
 */
namespace EvreRex.Common
{
	using System.Drawing;

	public struct IntPoint
	{
		public int X;
		public int Y;


		public static IntPoint FromPoint(Point p)
		{
			IntPoint pnt;
			pnt.X = p.X;
			pnt.Y = p.Y;
			return pnt;
		}
	}
}
