using System;
using System.Runtime.InteropServices;
using EvreRex.Common.Drawing.Native;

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
		/// <summary>mode: 0 horizontal, 1 vertical; wrapMode 0 tiles, 3 mirrors.</summary>
		[DllImport(Lib)] internal static extern GpStatus GdipCreateLineBrushFromRect(ref System.Drawing.RectangleF rect, int argb1, int argb2, int mode, int wrapMode, out IntPtr brush);
		[DllImport(Lib)] internal static extern GpStatus GdipSetLinePresetBlend(IntPtr brush, int[] argb, float[] positions, int count);

		[DllImport(Lib)] internal static extern GpStatus GdipGetImageBounds(GpImage image, out GpRectF rect, out Unit unit);
		[DllImport(Lib)] internal static extern GpStatus GdipCreateHatchBrush(HatchStyleKind hatchStyle, int foreColor, int backColor, out GpHatch brush);
		[DllImport(Lib)] internal static extern GpStatus GdipGetHatchForegroundColor(GpHatch brush, out int color);
		[DllImport(Lib)] internal static extern GpStatus GdipGetHatchBackgroundColor(GpHatch brush, out int color);
		[DllImport(Lib)] internal static extern GpStatus GdipGetHatchStyle(GpHatch brush, out HatchStyleKind hatchStyle);
		[DllImport(Lib)] internal static extern GpStatus GdipCreateTextureIA(GpImage image, GpImageAttributes attributes, float x, float y, float width, float height, out GpTexture texture);
		[DllImport(Lib)] internal static extern GpStatus GdipCreateTextureIAI(GpImage image, GpImageAttributes attributes, int x, int y, int width, int height, out GpTexture texture);
		[DllImport(Lib)] internal static extern GpStatus GdipCreateTexture2(GpImage image, Matrix2 wrapMode, float x, float y, float width, float height, out GpTexture texture);
		[DllImport(Lib)] internal static extern GpStatus GdipCreateTexture2I(GpImage image, Matrix2 wrapMode, int x, int y, int width, int height, out GpTexture texture);
		[DllImport(Lib)] internal static extern GpStatus GdipGetTextureImage(GpTexture texture, out GpImage image);
		[DllImport(Lib)] internal static extern GpStatus GdipGetTextureWrapMode(GpTexture texture, out Matrix2 wrapMode);
		[DllImport(Lib)] internal static extern GpStatus GdipSetTextureWrapMode(GpTexture texture, Matrix2 wrapMode);
		[DllImport(Lib, EntryPoint = "GdipCreateCustomLineCap")] private static extern GpStatus CreateCustomLineCap(IntPtr fillPath, IntPtr strokePath, LineCap baseCap, float baseInset, out GpCustomLineCap customCap);
		[DllImport(Lib)] internal static extern GpStatus GdipDeleteCustomLineCap(GpCustomLineCap customCap);
		[DllImport(Lib)] internal static extern GpStatus GdipSetCustomLineCapStrokeCaps(GpCustomLineCap customCap, GpLineCap startCap, GpLineCap endCap);
		[DllImport(Lib)] internal static extern GpStatus GdipCreateRegion(out GpRegion region);
		[DllImport(Lib)] internal static extern GpStatus GdipCreateRegionRectI(ref GpRect rect, out GpRegion region);
		[DllImport(Lib)] internal static extern GpStatus GdipCreateRegionRect(ref GpRectF rect, out GpRegion region);
		[DllImport(Lib)] internal static extern GpStatus GdipCreateRegionRgnData(byte[] regionData, int size, out GpRegion region);
		[DllImport(Lib, EntryPoint = "GdipCreateRegionPath")] private static extern GpStatus CreateRegionPath(IntPtr path, out GpRegion region);
		[DllImport(Lib)] internal static extern GpStatus GdipCreateRegionHrgn(HRGN hRgn, out GpRegion region);
		[DllImport(Lib)] internal static extern GpStatus GdipCloneRegion(GpRegion region, out GpRegion cloneRegion);
		[DllImport(Lib)] internal static extern GpStatus GdipDeleteRegion(GpRegion region);
		[DllImport(Lib)] internal static extern GpStatus GdipSetInfinite(GpRegion region);
		[DllImport(Lib)] internal static extern GpStatus GdipSetEmpty(GpRegion region);
		[DllImport(Lib)] internal static extern GpStatus GdipCombineRegionRectI(GpRegion region, ref GpRect rect, RegionCombineMode combineMode);
		[DllImport(Lib)] internal static extern GpStatus GdipCombineRegionRect(GpRegion region, ref GpRectF rect, RegionCombineMode combineMode);
		[DllImport(Lib, EntryPoint = "GdipCombineRegionPath")] private static extern GpStatus CombineRegionPath(GpRegion region, IntPtr path, RegionCombineMode combineMode);
		[DllImport(Lib)] internal static extern GpStatus GdipCombineRegionRegion(GpRegion region, GpRegion region2, RegionCombineMode combineMode);
		[DllImport(Lib)] internal static extern GpStatus GdipTranslateRegion(GpRegion region, float dx, float dy);
		[DllImport(Lib)] internal static extern GpStatus GdipTranslateRegionI(GpRegion region, int dx, int dy);
		[DllImport(Lib)] internal static extern GpStatus GdipGetRegionBounds(GpRegion region, GpGraphics graphics, out GpRectF rect);
		[DllImport(Lib)] internal static extern GpStatus GdipGetRegionBoundsI(GpRegion region, GpGraphics graphics, out GpRect rect);
		[DllImport(Lib)] internal static extern GpStatus GdipGetRegionHRgn(GpRegion region, GpGraphics graphics, out HRGN hRgn);
		[DllImport(Lib)] internal static extern GpStatus GdipIsEmptyRegion(GpRegion region, GpGraphics graphics, out bool result);
		[DllImport(Lib)] internal static extern GpStatus GdipIsInfiniteRegion(GpRegion region, GpGraphics graphics, out bool result);
		[DllImport(Lib)] internal static extern GpStatus GdipIsEqualRegion(GpRegion region, GpRegion region2, GpGraphics graphics, out bool result);
		[DllImport(Lib)] internal static extern GpStatus GdipGetRegionDataSize(GpRegion region, out uint bufferSize);
		[DllImport(Lib)] internal static extern GpStatus GdipGetRegionData(GpRegion region, byte[] buffer, uint bufferSize, out uint sizeFilled);
		[DllImport(Lib)] internal static extern GpStatus GdipIsVisibleRegionPoint(GpRegion region, float x, float y, GpGraphics graphics, out bool result);
		[DllImport(Lib)] internal static extern GpStatus GdipIsVisibleRegionPointI(GpRegion region, int x, int y, GpGraphics graphics, out bool result);
		[DllImport(Lib)] internal static extern GpStatus GdipIsVisibleRegionRect(GpRegion region, float x, float y, float width, float height, GpGraphics graphics, out bool result);
		[DllImport(Lib)] internal static extern GpStatus GdipIsVisibleRegionRectI(GpRegion region, int x, int y, int width, int height, GpGraphics graphics, out bool result);
		[DllImport(Lib)] internal static extern GpStatus GdipGetRegionScansCount(GpRegion region, out uint count, GpMatrix matrix);
		[DllImport(Lib)] internal static extern GpStatus GdipGetRegionScans(GpRegion region, [Out] GpRectF[] rects, ref int count, GpMatrix matrix);
		[DllImport(Lib)] internal static extern GpStatus GdipGetRegionScansI(GpRegion region, [Out] GpRect[] rects, ref int count, GpMatrix matrix);

		// A path is a class whose null means "no path"; the native call gets its handle or zero.
		internal static GpStatus GdipCreateCustomLineCap(GpPath fillPath, GpPath strokePath, LineCap baseCap, float baseInset, out GpCustomLineCap customCap)
		{
			return CreateCustomLineCap(fillPath == null ? IntPtr.Zero : fillPath.Handle, strokePath == null ? IntPtr.Zero : strokePath.Handle, baseCap, baseInset, out customCap);
		}

		internal static GpStatus GdipCreateRegionPath(GpPath path, out GpRegion region)
		{
			return CreateRegionPath(path.Handle, out region);
		}

		internal static GpStatus GdipCombineRegionPath(GpRegion region, GpPath path, RegionCombineMode combineMode)
		{
			return CombineRegionPath(region, path.Handle, combineMode);
		}
	}
}
