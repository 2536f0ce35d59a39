using System;
using System.Drawing;
using EvreRex.Common.Drawing.Native;

namespace EvreRex.Common.Drawing
{
	/// <summary>
	/// A GDI+ graphics object on a device context, drawn on through the GDI+ flat API.
	/// </summary>
	public class GraphicsPlus : IDisposable
	{
		private IntPtr nativeGraphics;

		/// <summary>
		/// The native graphics handle.
		/// </summary>
		public GpGraphics NativeGraphics
		{
			get { return new GpGraphics(this.nativeGraphics); }
		}

		/// <summary>
		/// Creates a graphics object that draws on the device context.
		/// </summary>
		public GraphicsPlus(IntPtr hdc)
		{
			Check(GdiPlusNative.GdipCreateFromHDC(hdc, out this.nativeGraphics));
		}

		/// <summary>
		/// Creates a graphics object that draws on the device context.
		/// </summary>
		public static GraphicsPlus FromHDC(IntPtr hdc)
		{
			return new GraphicsPlus(hdc);
		}

		/// <summary>
		/// Sets how lines and edges are smoothed.
		/// </summary>
		public void SetSmoothingMode(SmoothingMode smoothingMode)
		{
			GdiPlusNative.GdipSetSmoothingMode(this.nativeGraphics, smoothingMode);
		}

		/// <summary>
		/// Draws the closed outline through the points.
		/// </summary>
		public void DrawPolygon(PenPlus pen, GpPointF[] points)
		{
			Check(GdiPlusNative.GdipDrawPolygon(this.nativeGraphics, pen.NativePen, points, points.Length));
		}

		/// <summary>
		/// Fills the polygon through the points.
		/// </summary>
		public void FillPolygon(SolidBrushPlus brush, GpPointF[] points)
		{
			Check(GdiPlusNative.GdipFillPolygon(this.nativeGraphics, brush.nativeBrush.Handle, points, points.Length, FillMode.FillModeAlternate));
		}

		/// <summary>
		/// Fills the rectangle with the brush.
		/// </summary>
		public void FillRectangle(PathGradientBrushPlus brush, GpRect rect)
		{
			Check(GdiPlusNative.GdipFillRectangleI(this.nativeGraphics, brush.nativeBrush.Handle, rect.X, rect.Y, rect.Width, rect.Height));
		}

		/// <summary>
		/// Draws a line between two points.
		/// </summary>
		public void DrawLine(PenPlus pen, GpPoint point1, GpPoint point2)
		{
			Check(GdiPlusNative.GdipDrawLineI(this.nativeGraphics, pen.NativePen, point1.X, point1.Y, point2.X, point2.Y));
		}

		/// <summary>
		/// Draws connected lines through the points.
		/// </summary>
		public void DrawLines(PenPlus pen, GpPointF[] points)
		{
			Check(GdiPlusNative.GdipDrawLines(this.nativeGraphics, pen.NativePen, points, points.Length));
		}

		/// <summary>
		/// Draws the outline of the ellipse in the rectangle.
		/// </summary>
		public void DrawEllipse(PenPlus pen, int x, int y, int width, int height)
		{
			Check(GdiPlusNative.GdipDrawEllipseI(this.nativeGraphics, pen.NativePen, x, y, width, height));
		}

		/// <summary>
		/// Fills the ellipse in the rectangle.
		/// </summary>
		public void FillEllipse(SolidBrushPlus brush, int x, int y, int width, int height)
		{
			Check(GdiPlusNative.GdipFillEllipseI(this.nativeGraphics, brush.nativeBrush.Handle, x, y, width, height));
		}

		/// <summary>
		/// Draws a circle whose bounding square starts at (x, y).
		/// </summary>
		public void DrawCircle(PenPlus pen, int x, int y, int diameter)
		{
			this.DrawEllipse(pen, x, y, diameter, diameter);
		}

		/// <summary>
		/// Fills a rectangle rounded at all four corners with the template's gradient.
		/// </summary>
		public void GradientFillRoundRectangle(GradientTemplate template, RectangleF rect, float radius)
		{
			this.GradientFillRoundRectangle(template, rect.X, rect.Y, rect.Width, rect.Height, RectCorners.All, radius);
		}

		/// <summary>
		/// Fills a rectangle rounded at the given corners with the template's gradient: each stop's
		/// colour at its percentage of the width (LeftToRight) or of the height (TopToBottom).
		/// </summary>
		public void GradientFillRoundRectangle(GradientTemplate template, float x, float y, float width, float height, RectCorners corners, float radius)
		{
			if (template.Count == 0 || width <= 0 || height <= 0)
			{
				return;
			}
			int count = template.Count;
			int[] colors = new int[count];
			float[] positions = new float[count];
			for (int i = 0; i < count; i++)
			{
				colors[i] = template[i].Color.ToArgb();
				positions[i] = template[i].Position / 100f;
			}
			RectangleF brushRect = new RectangleF(x, y, width, height);
			int mode = template.FillDirection == GradientFillDirection.TopToBottom ? 1 : 0;
			IntPtr brush;
			// The brush mirrors beyond its rectangle, so edge pixels get the nearest end colour.
			Check(GdiPlusNative.GdipCreateLineBrushFromRect(ref brushRect, colors[0], colors[count - 1], mode, 3, out brush));
			IntPtr path = CreateRoundPath(x, y, width, height, corners, radius);
			try
			{
				if (count > 1)
				{
					positions[0] = 0f;
					positions[count - 1] = 1f;
					GdiPlusNative.GdipSetLinePresetBlend(brush, colors, positions, count);
				}
				Check(GdiPlusNative.GdipFillPath(this.nativeGraphics, brush, path));
			}
			finally
			{
				GdiPlusNative.GdipDeletePath(path);
				GdiPlusNative.GdipDeleteBrush(brush);
			}
		}

		/// <summary>
		/// Draws the outline of a rectangle rounded at all four corners.
		/// </summary>
		public void DrawRoundRectangle(PenPlus pen, float x, float y, float width, float height, float radius)
		{
			this.DrawRoundRectangle(pen, x, y, width, height, RectCorners.All, radius);
		}

		/// <summary>
		/// Draws the outline of a rectangle rounded at the given corners.
		/// </summary>
		public void DrawRoundRectangle(PenPlus pen, float x, float y, float width, float height, RectCorners corners, float radius)
		{
			IntPtr path = CreateRoundPath(x, y, width, height, corners, radius);
			try
			{
				Check(GdiPlusNative.GdipDrawPath(this.nativeGraphics, pen.NativePen, path));
			}
			finally
			{
				GdiPlusNative.GdipDeletePath(path);
			}
		}

		/// <summary>
		/// Builds a closed path around the rectangle, with a quarter circle of the radius at each
		/// corner named in corners and a square corner elsewhere.
		/// </summary>
		private static IntPtr CreateRoundPath(float x, float y, float width, float height, RectCorners corners, float radius)
		{
			IntPtr path;
			Check(GdiPlusNative.GdipCreatePath(FillMode.FillModeAlternate, out path));
			float d = radius * 2;
			float right = x + width;
			float bottom = y + height;
			AddCorner(path, corners, RectCorners.TopLeft, d, x, y, x, y, 180);
			AddCorner(path, corners, RectCorners.TopRight, d, right - d, y, right, y, 270);
			AddCorner(path, corners, RectCorners.BottomRight, d, right - d, bottom - d, right, bottom, 0);
			AddCorner(path, corners, RectCorners.BottomLeft, d, x, bottom - d, x, bottom, 90);
			GdiPlusNative.GdipClosePathFigure(path);
			return path;
		}

		private static void AddCorner(IntPtr path, RectCorners corners, RectCorners corner, float d, float arcX, float arcY, float cornerX, float cornerY, float startAngle)
		{
			if (d > 0 && (corners & corner) == corner)
			{
				GdiPlusNative.GdipAddPathArc(path, arcX, arcY, d, d, startAngle, 90);
			}
			else
			{
				GdiPlusNative.GdipAddPathLine(path, cornerX, cornerY, cornerX, cornerY);
			}
		}

		public void Dispose()
		{
			if (this.nativeGraphics != IntPtr.Zero)
			{
				GdiPlusNative.GdipDeleteGraphics(this.nativeGraphics);
				this.nativeGraphics = IntPtr.Zero;
			}
			GC.SuppressFinalize(this);
		}

		~GraphicsPlus()
		{
			if (this.nativeGraphics != IntPtr.Zero)
			{
				GdiPlusNative.GdipDeleteGraphics(this.nativeGraphics);
			}
		}

		/// <summary>
		/// Turns a failed GDI+ status into an exception.
		/// </summary>
		internal static void Check(GpStatus status)
		{
			if (status != GpStatus.Ok)
			{
				throw new InvalidOperationException("GDI+ call failed: " + status);
			}
		}
	}

	/// <summary>
	/// A GDI+ pen of one colour and width.
	/// </summary>
	public class PenPlus : IDisposable
	{
		internal IntPtr NativePen;

		/// <summary>
		/// Creates a pen of the colour and width.
		/// </summary>
		public PenPlus(Color color, float width)
		{
			GraphicsPlus.Check(GdiPlusNative.GdipCreatePen1(color.ToArgb(), width, Unit.UnitWorld, out this.NativePen));
		}

		public void Dispose()
		{
			if (this.NativePen != IntPtr.Zero)
			{
				GdiPlusNative.GdipDeletePen(this.NativePen);
				this.NativePen = IntPtr.Zero;
			}
		}
	}

	/// <summary>
	/// Base of the GDI+ brushes: owns the native brush handle and keeps the last failed status.
	/// </summary>
	public abstract class BrushPlus : IDisposable
	{
		internal GpBrush nativeBrush;
		internal GpStatus lastResult;

		internal void SetNativeBrush(GpBrush brush)
		{
			this.nativeBrush = brush;
		}

		/// <summary>
		/// Returns the status, remembering it when it is a failure.
		/// </summary>
		internal GpStatus SetStatus(GpStatus status)
		{
			if (status != GpStatus.Ok)
			{
				this.lastResult = status;
			}
			return status;
		}

		public void Dispose()
		{
			if (this.nativeBrush.Handle != IntPtr.Zero)
			{
				GdiPlusNative.GdipDeleteBrush(this.nativeBrush.Handle);
				this.nativeBrush = default(GpBrush);
			}
		}
	}

	/// <summary>
	/// A GDI+ brush of one colour.
	/// </summary>
	public class SolidBrushPlus : BrushPlus
	{
		/// <summary>
		/// Creates a brush of the colour.
		/// </summary>
		public SolidBrushPlus(Color color)
		{
			IntPtr brush;
			GraphicsPlus.Check(GdiPlusNative.GdipCreateSolidFill(color.ToArgb(), out brush));
			this.SetNativeBrush(new GpBrush(brush));
		}
	}

	/// <summary>
	/// A GDI+ brush that blends from a centre colour to the colours along a path.
	/// </summary>
	public class PathGradientBrushPlus : BrushPlus
	{
		/// <summary>
		/// Creates a brush that blends inside the path.
		/// </summary>
		public PathGradientBrushPlus(GraphicsPath path)
		{
			IntPtr brush;
			GraphicsPlus.Check(GdiPlusNative.GdipCreatePathGradientFromPath(path.nativePath.Handle, out brush));
			this.SetNativeBrush(new GpBrush(brush));
		}

		/// <summary>
		/// Sets the colour at the centre of the path.
		/// </summary>
		public void SetCenterColor(Color color)
		{
			GraphicsPlus.Check(GdiPlusNative.GdipSetPathGradientCenterColor(this.nativeBrush.Handle, color.ToArgb()));
		}

		/// <summary>
		/// Sets the colours along the path; count is how many to take and returns how many were
		/// taken.
		/// </summary>
		public void SetSurroundColors(Color[] colors, ref int count)
		{
			int[] argb = new int[colors.Length];
			for (int i = 0; i < colors.Length; i++)
			{
				argb[i] = colors[i].ToArgb();
			}
			GraphicsPlus.Check(GdiPlusNative.GdipSetPathGradientSurroundColorsWithCount(this.nativeBrush.Handle, argb, ref count));
		}
	}

	/// <summary>
	/// A GDI+ path of figures.
	/// </summary>
	public class GraphicsPath : IDisposable
	{
		internal GpPath nativePath = new GpPath();

		/// <summary>
		/// Creates an empty path.
		/// </summary>
		public GraphicsPath(FillMode fillMode)
		{
			GraphicsPlus.Check(GdiPlusNative.GdipCreatePath(fillMode, out this.nativePath.Handle));
		}

		/// <summary>
		/// The native path handle.
		/// </summary>
		public GpPath NativePath
		{
			get { return this.nativePath; }
		}

		/// <summary>
		/// Adds an ellipse in the rectangle as a figure.
		/// </summary>
		public void AddEllipse(GpRect rect)
		{
			GraphicsPlus.Check(GdiPlusNative.GdipAddPathEllipseI(this.nativePath.Handle, rect.X, rect.Y, rect.Width, rect.Height));
		}

		public void Dispose()
		{
			if (this.nativePath.Handle != IntPtr.Zero)
			{
				GdiPlusNative.GdipDeletePath(this.nativePath.Handle);
				this.nativePath.Handle = IntPtr.Zero;
			}
		}
	}

	/// <summary>
	/// A GDI+ image.
	/// </summary>
	public class ImagePlus
	{
		internal GpImage nativeImage;
		internal GpStatus lastResult;

		/// <summary>
		/// Wraps a native image with the status of the call that made it.
		/// </summary>
		public ImagePlus(GpImage nativeImage, GpStatus status)
		{
			this.nativeImage = nativeImage;
			this.lastResult = status;
		}

		/// <summary>
		/// Gets the image's bounds and the unit they are given in.
		/// </summary>
		public GpStatus GetBounds(out GpRectF rect, out Unit unit)
		{
			return GdiPlusNative.GdipGetImageBounds(this.nativeImage, out rect, out unit);
		}
	}

	/// <summary>
	/// GDI+ image attributes.
	/// </summary>
	public class ImageAttributesPlus
	{
		internal GpImageAttributes nativeImageAttributes;
	}

	/// <summary>
	/// A GDI+ matrix.
	/// </summary>
	public class Matrix
	{
		internal GpMatrix nativeMatrix;

		/// <summary>
		/// The native matrix handle.
		/// </summary>
		public GpMatrix NativeMatrix
		{
			get { return this.nativeMatrix; }
		}
	}
}
