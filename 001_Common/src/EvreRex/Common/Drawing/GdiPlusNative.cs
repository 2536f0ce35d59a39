using System;
using System.Runtime.InteropServices;

namespace EvreRex.Common.Drawing
{
	/// <summary>
	/// Entry points of the GDI+ flat API ("gdiplus"; libgdiplus under Mono) that the wrapper
	/// classes call. Colours are 32-bit ARGB values.
	/// </summary>
	internal static class GdiPlusNative
	{
		private const string Lib = "gdiplus";

		[DllImport(Lib)] internal static extern GpStatus GdipCreateFromHDC(IntPtr hdc, out IntPtr graphics);
		[DllImport(Lib)] internal static extern GpStatus GdipDeleteGraphics(IntPtr graphics);
		[DllImport(Lib)] internal static extern GpStatus GdipSetSmoothingMode(IntPtr graphics, SmoothingMode mode);
		[DllImport(Lib)] internal static extern GpStatus GdipCreatePen1(int argb, float width, Unit unit, out IntPtr pen);
		[DllImport(Lib)] internal static extern GpStatus GdipDeletePen(IntPtr pen);
		[DllImport(Lib)] internal static extern GpStatus GdipCreateSolidFill(int argb, out IntPtr brush);
		[DllImport(Lib)] internal static extern GpStatus GdipDeleteBrush(IntPtr brush);
		[DllImport(Lib)] internal static extern GpStatus GdipDrawPolygon(IntPtr graphics, IntPtr pen, GpPointF[] points, int count);
		[DllImport(Lib)] internal static extern GpStatus GdipFillPolygon(IntPtr graphics, IntPtr brush, GpPointF[] points, int count, FillMode fillMode);
		[DllImport(Lib)] internal static extern GpStatus GdipDrawLineI(IntPtr graphics, IntPtr pen, int x1, int y1, int x2, int y2);
		[DllImport(Lib)] internal static extern GpStatus GdipDrawLines(IntPtr graphics, IntPtr pen, GpPointF[] points, int count);
		[DllImport(Lib)] internal static extern GpStatus GdipDrawEllipseI(IntPtr graphics, IntPtr pen, int x, int y, int width, int height);
		[DllImport(Lib)] internal static extern GpStatus GdipFillEllipseI(IntPtr graphics, IntPtr brush, int x, int y, int width, int height);
		[DllImport(Lib)] internal static extern GpStatus GdipFillRectangleI(IntPtr graphics, IntPtr brush, int x, int y, int width, int height);
		[DllImport(Lib)] internal static extern GpStatus GdipFillPath(IntPtr graphics, IntPtr brush, IntPtr path);
		[DllImport(Lib)] internal static extern GpStatus GdipDrawPath(IntPtr graphics, IntPtr pen, IntPtr path);
		[DllImport(Lib)] internal static extern GpStatus GdipCreatePath(FillMode fillMode, out IntPtr path);
		[DllImport(Lib)] internal static extern GpStatus GdipDeletePath(IntPtr path);
		[DllImport(Lib)] internal static extern GpStatus GdipAddPathEllipseI(IntPtr path, int x, int y, int width, int height);
		[DllImport(Lib)] internal static extern GpStatus GdipAddPathArc(IntPtr path, float x, float y, float width, float height, float startAngle, float sweepAngle);
		[DllImport(Lib)] internal static extern GpStatus GdipAddPathLine(IntPtr path, float x1, float y1, float x2, float y2);
		[DllImport(Lib)] internal static extern GpStatus GdipClosePathFigure(IntPtr path);
		[DllImport(Lib)] internal static extern GpStatus GdipCreatePathGradientFromPath(IntPtr path, out IntPtr brush);
		[DllImport(Lib)] internal static extern GpStatus GdipSetPathGradientCenterColor(IntPtr brush, int argb);
		[DllImport(Lib)] internal static extern GpStatus GdipSetPathGradientSurroundColorsWithCount(IntPtr brush, int[] argb, ref int count);
		/// <summary>mode: 0 horizontal, 1 vertical; wrapMode 0 tiles.</summary>
		[DllImport(Lib)] internal static extern GpStatus GdipCreateLineBrushFromRect(ref System.Drawing.RectangleF rect, int argb1, int argb2, int mode, int wrapMode, out IntPtr brush);
		[DllImport(Lib)] internal static extern GpStatus GdipSetLinePresetBlend(IntPtr brush, int[] argb, float[] positions, int count);
	}
}
