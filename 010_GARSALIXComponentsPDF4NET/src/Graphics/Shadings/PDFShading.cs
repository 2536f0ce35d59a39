using GARSALIX.Components.PDF4NET.Cos;
using GARSALIX.Components.PDF4NET.Graphics.ColorSpaces;

namespace GARSALIX.Components.PDF4NET.Graphics.Shadings
{
	/// <summary>
	/// Base of the shadings: the shading dictionary and its colour space.
	/// </summary>
	public abstract class PDFShading
	{
		private PDFCosObject shadingObject = new PDFCosObject();
		private PDFColorSpace colorSpace;

		internal PDFCosObject ShadingObject
		{
			get { return shadingObject; }
		}

		/// <summary>
		/// Gets or sets the colour space of the shading's colours.
		/// </summary>
		public PDFColorSpace ColorSpace
		{
			get { return colorSpace; }
			set
			{
				colorSpace = value;
				if (value != null)
					shadingObject.Dictionary.SetObject("/ColorSpace", value.Type == PDFColorSpaceType.DeviceRGB || value.Type == PDFColorSpaceType.DeviceCMYK || value.Type == PDFColorSpaceType.DeviceGray ? new PDFName(value.Name) : value.RawColorSpace);
			}
		}

		/// <summary>
		/// Gives the /Coords of the shading from its points.
		/// </summary>
		internal abstract double[] GetCoordinates();

		/// <summary>
		/// Writes /Coords from the current points; called when the shading is drawn.
		/// </summary>
		internal void WriteCoordinates()
		{
			shadingObject.Dictionary.SetArray("/Coords", new PDFArray(GetCoordinates()));
		}
	}
}

namespace GARSALIX.Components.PDF4NET.Graphics.ColorSpaces
{
	using GARSALIX.Components.PDF4NET.Graphics.Shadings;

	/// <summary>
	/// Base of the patterns: a pattern object drawn through a Pattern colour space.
	/// </summary>
	public abstract class PDFPattern : PDFGraphicsContainer
	{
		internal PDFPattern()
			: base(new PDFCosObject())
		{
			RawGraphicsContainer.Dictionary.SetName("/Type", "/Pattern");
			RawGraphicsContainer.Dictionary.SetName("/Name", "/Pattern_" + System.Guid.NewGuid().ToString("N").ToUpper());
		}

		/// <summary>
		/// Gets the resource name of the pattern.
		/// </summary>
		internal string Name
		{
			get { return RawGraphicsContainer.Dictionary.GetString("/Name", ""); }
		}
	}

	/// <summary>
	/// A tiling pattern (/PatternType 1): a coloured cell of Width x Height drawn on its Canvas
	/// (top-left origin) and repeated over the filled area.
	/// </summary>
	public class PDFTilingPattern : PDFPattern
	{
		private PDFBasicCanvas canvas;

		public PDFTilingPattern()
		{
			RawGraphicsContainer.Dictionary.SetInteger("/PatternType", 1);
			RawGraphicsContainer.Dictionary.SetInteger("/PaintType", 1);
			RawGraphicsContainer.Dictionary.SetInteger("/TilingType", 1);
			RawGraphicsContainer.Dictionary.SetDictionary("/Resources", new PDFDictionary());
			canvas = new PDFBasicCanvas(this);
			canvas.RawStream = RawGraphicsContainer;
			canvas.RawStream.InternalStream = new System.IO.MemoryStream();
		}

		public PDFTilingPattern(double width, double height)
			: this()
		{
			Width = width;
			Height = height;
		}

		/// <summary>Gets or sets the width of the cell (and the horizontal step).</summary>
		public double Width
		{
			get { return RawGraphicsContainer.Dictionary.GetNumber("/XStep", 0); }
			set { RawGraphicsContainer.Dictionary.SetNumber("/XStep", value); SetBox(); }
		}

		/// <summary>Gets or sets the height of the cell (and the vertical step).</summary>
		public double Height
		{
			get { return RawGraphicsContainer.Dictionary.GetNumber("/YStep", 0); }
			set { RawGraphicsContainer.Dictionary.SetNumber("/YStep", value); SetBox(); }
		}

		/// <summary>Gets the canvas the cell is drawn on.</summary>
		public PDFBasicCanvas Canvas
		{
			get { return canvas; }
		}

		/// <summary>
		/// The cell needs no transform of its own: the /Matrix the filling canvas gives the
		/// pattern already turns its space top-down.
		/// </summary>
		private void SetBox()
		{
			RawGraphicsContainer.Dictionary.SetArray("/BBox", new PDFArray(new double[] { 0, 0, Width, Height }));
		}
	}

	/// <summary>
	/// A shading pattern (/PatternType 2): fills with its shading.
	/// </summary>
	public class PDFShadingPattern : PDFPattern
	{
		private PDFShading shading;

		public PDFShadingPattern()
		{
			RawGraphicsContainer.Dictionary.SetInteger("/PatternType", 2);
		}

		public PDFShadingPattern(PDFShading shading)
			: this()
		{
			Shading = shading;
		}

		/// <summary>
		/// Gets or sets the shading; its points are in the coordinates of the canvas that fills
		/// with the pattern.
		/// </summary>
		public PDFShading Shading
		{
			get { return shading; }
			set
			{
				shading = value;
				if (value == null)
					RawGraphicsContainer.Dictionary.Remove("/Shading");
				else
					RawGraphicsContainer.Dictionary.SetCosObject("/Shading", value.ShadingObject);
			}
		}
	}

	/// <summary>
	/// A shading pattern whose shading is an axial gradient along x or y, from StartColor to
	/// EndColor across the shape it fills (the last one drawn, when shapes share the pattern).
	/// </summary>
	public class PDFLinearGradientPattern : PDFShadingPattern
	{
		private bool isHorizontal = true;

		public PDFLinearGradientPattern()
			: base(new PDFAxialShading())
		{
		}

		public PDFLinearGradientPattern(PDFDeviceColor startColor, PDFDeviceColor endColor, bool isHorizontal)
			: this()
		{
			StartColor = startColor;
			EndColor = endColor;
			IsHorizontal = isHorizontal;
		}

		private PDFAxialShading Axial
		{
			get { return (PDFAxialShading)Shading; }
		}

		/// <summary>Gets or sets the colour at the left (or top) edge.</summary>
		public PDFDeviceColor StartColor
		{
			get { return Axial.StartColor; }
			set { Axial.StartColor = value; }
		}

		/// <summary>Gets or sets the colour at the right (or bottom) edge.</summary>
		public PDFDeviceColor EndColor
		{
			get { return Axial.EndColor; }
			set { Axial.EndColor = value; }
		}

		/// <summary>
		/// Gets or sets whether the gradient runs along x.
		/// </summary>
		public bool IsHorizontal
		{
			get { return isHorizontal; }
			set { isHorizontal = value; }
		}

		/// <summary>
		/// Sets the axis coordinates x0 y0 x1 y1 of the shading.
		/// </summary>
		internal double[] Coordinates
		{
			set
			{
				Axial.StartPoint = new PDFPoint(value[0], value[1]);
				Axial.EndPoint = new PDFPoint(value[2], value[3]);
				Axial.ExtendStart = true;
				Axial.ExtendEnd = true;
				Axial.WriteCoordinates();
			}
		}
	}
}
