using System;
using System.Collections.Generic;
using System.IO;
using System.Text;
using GARSALIX.Components.PDF4NET.Cos;
using GARSALIX.Components.PDF4NET.Graphics.Fonts;
using GARSALIX.Components.PDF4NET.Graphics.Shapes;
using PdfContent;
using Horizontal = GARSALIX.Components.PDF4NET.Graphics.Barcodes.HorizontalDirection;
using Vertical = GARSALIX.Components.PDF4NET.Graphics.Barcodes.VerticalDirection;

namespace GARSALIX.Components.PDF4NET.Graphics
{
	/// <summary>
	/// A stroke: colour, width, dash style, caps and joins.
	/// </summary>
	public class PDFPen
	{
		public PDFPen() : this(new PDFRgbColor(0, 0, 0), 1) { }

		public PDFPen(PDFColor color, double width)
		{
			Color = color;
			Width = width;
		}

		/// <summary>Gets or sets the stroke colour.</summary>
		public PDFColor Color { get; set; }
		/// <summary>Gets or sets the line width in points.</summary>
		public double Width { get; set; }
		/// <summary>Gets or sets the dash style.</summary>
		public PDFDashStyle DashStyle { get; set; } = PDFDashStyle.Solid;
		/// <summary>Gets or sets the line cap.</summary>
		public PDFLineCap LineCap { get; set; } = PDFLineCap.Flat;
		/// <summary>Gets or sets the line join.</summary>
		public PDFLineJoin LineJoin { get; set; } = PDFLineJoin.Miter;
	}

	/// <summary>
	/// A solid fill.
	/// </summary>
	public class PDFBrush
	{
		public PDFBrush() : this(new PDFRgbColor(0, 0, 0)) { }

		public PDFBrush(PDFColor color)
		{
			Color = color;
		}

		/// <summary>Gets or sets the fill colour.</summary>
		public PDFColor Color { get; set; }
	}

	/// <summary>
	/// Drawing surface of a form XObject or of a page. Coordinates are in points from the top-left
	/// corner of the bounding rectangle, y growing downwards; the operators go to RawStream and
	/// the fonts and colour spaces they use are registered in the container's resources.
	/// </summary>
	public partial class PDFBasicCanvas
	{
		private PDFGraphicsContainer container;
		private PDFCosObject rawStream;
		private double[] boundingRectangle;
		private bool drawn;

		internal PDFBasicCanvas(PDFGraphicsContainer container)
		{
			this.container = container;
			rawStream = new PDFCosObject();
			rawStream.InternalStream = new MemoryStream();
		}

		internal PDFCosObject RawStream
		{
			get { return rawStream; }
			set { rawStream = value; }
		}

		internal MemoryStream Output
		{
			get
			{
				if (rawStream.InternalStream == null)
					rawStream.InternalStream = new MemoryStream();
				drawn = true;
				return rawStream.InternalStream;
			}
		}

		/// <summary>
		/// Gets or sets the bounds [llx lly urx ury] in PDF units. Until something is drawn a new
		/// value rewrites the opening transform that maps the top-left origin onto the bounds.
		/// </summary>
		internal double[] BoundingRectangle
		{
			get { return boundingRectangle; }
			set
			{
				boundingRectangle = value;
				if (!drawn && value != null)
				{
					MemoryStream stream = new MemoryStream();
					WritePrologue(stream);
					ContentStreamWriter.WritePageRotation(stream, value[0], value[1], value[2], value[3], Rotation);
					rawStream.InternalStream = stream;
				}
			}
		}

		internal virtual void WritePrologue(MemoryStream stream)
		{
		}

		/// <summary>
		/// Gets the rotation the drawing is turned by so that it stays upright on the viewed page.
		/// </summary>
		internal virtual int Rotation
		{
			get { return 0; }
		}

		/// <summary>Gets the width of the drawing area.</summary>
		public double Width { get { return boundingRectangle == null ? 0 : boundingRectangle[2] - boundingRectangle[0]; } }

		/// <summary>Gets the height of the drawing area.</summary>
		public double Height { get { return boundingRectangle == null ? 0 : boundingRectangle[3] - boundingRectangle[1]; } }

		/// <summary>
		/// Gets the resources dictionary of the container, created when missing.
		/// </summary>
		internal PDFDictionary Resources
		{
			get
			{
				PDFDictionary resources = container.RawGraphicsContainer.Dictionary.GetDictionary("/Resources", null);
				if (resources == null)
				{
					resources = new PDFDictionary();
					container.RawGraphicsContainer.Dictionary.SetDictionary("/Resources", resources);
				}
				return resources;
			}
		}

		private void WriteColor(MemoryStream stream, PDFColor color, bool stroke)
		{
			string csName;
			PreparePattern(color);
			container.GetColorSpace(color.ColorSpace, out csName);
			string space = csName ?? color.ColorSpace.Name;
			GARSALIX.Components.PDF4NET.PDFHelper.WriteAscii(stream, space + (stroke ? " CS\n" : " cs\n"));
			GARSALIX.Components.PDF4NET.PDFHelper.WriteAscii(stream, (stroke ? color.ToStrokeColorString() : color.ToFillColorString()) + "\n");
		}

		private void WritePen(MemoryStream stream, PDFPen pen)
		{
			ContentStreamWriter.WriteLineWidth(stream, pen.Width);
			ContentStreamWriter.WriteLineCap(stream, pen.LineCap);
			ContentStreamWriter.WriteLineJoin(stream, pen.LineJoin);
			if (pen.DashStyle == PDFDashStyle.Dash)
				ContentStreamWriter.WriteDashPattern(stream, new double[] { 3 * pen.Width, pen.Width }, 0);
			else if (pen.DashStyle == PDFDashStyle.Dot)
				ContentStreamWriter.WriteDashPattern(stream, new double[] { pen.Width, pen.Width }, 0);
			WriteColor(stream, pen.Color, true);
		}

		private MemoryStream Begin(PDFPen pen, PDFBrush brush)
		{
			MemoryStream stream = Output;
			ContentStreamWriter.SaveState(stream);
			if (pen != null && pen.Color != null)
				WritePen(stream, pen);
			if (brush != null && brush.Color != null)
				WriteColor(stream, brush.Color, false);
			return stream;
		}

		private void Paint(MemoryStream stream, PDFPen pen, PDFBrush brush)
		{
			bool stroke = pen != null && pen.Color != null;
			bool fill = brush != null && brush.Color != null;
			if (stroke && fill)
				ContentStreamWriter.FillStroke(stream);
			else if (stroke)
				ContentStreamWriter.Stroke(stream);
			else if (fill)
				ContentStreamWriter.Fill(stream);
			else
				ContentStreamWriter.EndPath(stream);
			ContentStreamWriter.RestoreState(stream);
		}

		/// <summary>Draws a line from (x1, y1) to (x2, y2).</summary>
		public void DrawLine(PDFPen pen, double x1, double y1, double x2, double y2)
		{
			MemoryStream stream = Begin(pen, null);
			ContentStreamWriter.WriteLine(stream, x1, y1, x2, y2);
			Paint(stream, pen, null);
		}

		/// <summary>Draws a rectangle with its top-left corner at (x, y), rotated by angle degrees.</summary>
		public void DrawRectangle(PDFPen pen, PDFBrush brush, double x, double y, double width, double height, double angle)
		{
			shapeBounds = new double[] { x, y, x + width, y + height };
			MemoryStream stream = Begin(pen, brush);
			ContentStreamWriter.WriteRectangle(stream, x, y, width, height, angle);
			Paint(stream, pen, brush);
		}

		/// <summary>Draws the ellipse inscribed in the rectangle at (x, y).</summary>
		public void DrawEllipse(PDFPen pen, PDFBrush brush, double x, double y, double width, double height, double angle)
		{
			shapeBounds = new double[] { x, y, x + width, y + height };
			MemoryStream stream = Begin(pen, brush);
			ContentStreamWriter.WriteEllipse(stream, x, y, width, height, angle);
			Paint(stream, pen, brush);
		}

		/// <summary>Draws a path.</summary>
		public void DrawPath(PDFPen pen, PDFBrush brush, PDFPath path)
		{
			MemoryStream stream = Begin(pen, brush);
			path.Stream.WriteTo(stream);
			Paint(stream, pen, brush);
		}

		/// <summary>
		/// Draws an image with its top-left corner at (x, y), scaled to width by height and
		/// rotated by angle degrees; the image is registered once in the resources.
		/// </summary>
		public void DrawImage(PDFImage image, double x, double y, double width, double height, double angle)
		{
			PDFDictionary resources = Resources;
			PDFDictionary xObjects = resources.GetDictionary("/XObject", null);
			if (xObjects == null)
			{
				xObjects = new PDFDictionary();
				resources.SetDictionary("/XObject", xObjects);
			}
			PDFCosObject imageObject = container.GetCacheImage(resources, image.ImageObject);
			string name = imageObject.Dictionary.GetString("/Name", image.Name);
			if (xObjects.GetObject(name) == null)
				xObjects.SetCosObject(name, imageObject);
			ContentStreamWriter.WriteImage(Output, name, x, y, width, height, angle, width, height, 1, 1);
		}

		/// <summary>
		/// Registers the font in the resources and gives the name content uses for it.
		/// </summary>
		internal string RegisterFont(PDFFontBase font)
		{
			PDFDictionary resources = Resources;
			PDFDictionary fonts = resources.GetDictionary("/Font", null);
			if (fonts == null)
			{
				fonts = new PDFDictionary();
				resources.SetDictionary("/Font", fonts);
			}
			PDFCosObject fontObject = container.GetCacheFont(resources, font.FontDictionaryObject);
			string name = fontObject.Dictionary.GetString("/ResName", font.ResourceName);
			if (fonts.GetObject(name) == null)
				fonts.SetCosObject(name, fontObject);
			return name;
		}

		/// <summary>
		/// Draws one line of text at (x, y) aligned by align, rotated by angle degrees.
		/// </summary>
		public void DrawText(string text, PDFFontBase font, PDFPen pen, PDFBrush brush, double x, double y, double angle, PDFTextAlign align)
		{
			string name = RegisterFont(font);
			font.DefineGlyphs(text);
			CommonRoutines.AdjustTextPosition(text, font, align, ref x, ref y, angle, Horizontal.LeftToRight, Vertical.TopToBottom);
			MemoryStream stream = Begin(pen, brush);
			ContentStreamWriter.WriteText(stream, font.PrintCommands(text), name, font.Size, CommonRoutines.GetTextRenderingMode(pen, brush), x, y, angle, 1, 1);
			ContentStreamWriter.RestoreState(stream);
		}

		/// <summary>
		/// Draws text wrapped into the box at (x, y) of the given size, lines aligned and clipped
		/// as the options say.
		/// </summary>
		public void DrawText(string text, PDFFontBase font, PDFPen pen, PDFBrush brush, double x, double y, double width, double height, PDFTextFormatOptions options)
		{
			List<string> lines = CommonRoutines.SplitTextLines(text, font, width, options);
			double firstY;
			lines = CommonRoutines.ClipTextLines(lines, height, font, options, out firstY);
			if (double.IsNaN(firstY))
				firstY = font.AbsoluteHeight;
			PDFTextAlign horizontal = PDFTextAlign.Left;
			double lineX = x;
			if ((options.Align & PDFTextAlign.Center) == PDFTextAlign.Center) { horizontal = PDFTextAlign.Center; lineX = x + width / 2; }
			if ((options.Align & PDFTextAlign.Right) == PDFTextAlign.Right) { horizontal = PDFTextAlign.Right; lineX = x + width; }
			for (int i = 0; i < lines.Count; i++)
				DrawText(lines[i].TrimEnd('\r'), font, pen, brush, lineX, y + firstY + i * (font.Height + options.LineSpacing), 0, horizontal);
		}
	}

	/// <summary>
	/// The canvas of a page: its stream is one of the page's contents, opened with q here and
	/// closed with Q when the document is saved.
	/// </summary>
	public class PDFCanvas : PDFBasicCanvas
	{
		private PDFCanvasLayerCollection layers;

		private PDFPage page;

		internal PDFCanvas(PDFPage page)
			: base(page)
		{
			this.page = page;
			layers = new PDFCanvasLayerCollection(page);
			RawStream.Dictionary.SetName("/PDF4NET:Type", "/Canvas");
		}

		internal override void WritePrologue(MemoryStream stream)
		{
			ContentStreamWriter.SaveState(stream);
		}

		internal override int Rotation
		{
			get { return (int)page.Rotation; }
		}

		/// <summary>
		/// Gets the layers (optional content groups) drawn over this canvas.
		/// </summary>
		public PDFCanvasLayerCollection Layers
		{
			get { return layers; }
		}
	}
}

namespace GARSALIX.Components.PDF4NET
{
	/// <summary>
	/// A rectangle given by its top-left corner and size, y growing downwards.
	/// </summary>
	public class DisplayRectangle
	{
		public DisplayRectangle() { }

		public DisplayRectangle(double left, double top, double width, double height)
		{
			Left = left; Top = top; Width = width; Height = height;
		}

		public DisplayRectangle(System.Drawing.RectangleF rectangle)
			: this(rectangle.Left, rectangle.Top, rectangle.Width, rectangle.Height)
		{
		}

		public double Left { get; set; }
		public double Top { get; set; }
		public double Width { get; set; }
		public double Height { get; set; }

		public System.Drawing.RectangleF ToRectangleF()
		{
			return new System.Drawing.RectangleF((float)Left, (float)Top, (float)Width, (float)Height);
		}
	}
}

namespace GARSALIX.Components.PDF4NET.Graphics.Shading
{
	/// <summary>
	/// A stream object given directly as a page's /Contents.
	/// </summary>
	internal class PDFStream : PDFCosObject
	{
		/// <summary>
		/// Gives the Flate-encoded bytes of a /FlateDecode stream built from the data.
		/// </summary>
		internal static byte[] Create(byte[] data)
		{
			return PDFHelper.EncodeFlate(data);
		}
	}
}
