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
	}
}

namespace GARSALIX.Components.PDF4NET.Graphics.ColorSpaces
{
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
	/// A tiling pattern (/PatternType 1).
	/// </summary>
	public class PDFTilingPattern : PDFPattern
	{
		public PDFTilingPattern()
		{
			RawGraphicsContainer.Dictionary.SetInteger("/PatternType", 1);
		}
	}

	/// <summary>
	/// A shading pattern (/PatternType 2).
	/// </summary>
	public class PDFShadingPattern : PDFPattern
	{
		public PDFShadingPattern()
		{
			RawGraphicsContainer.Dictionary.SetInteger("/PatternType", 2);
		}
	}

	/// <summary>
	/// A shading pattern whose shading is an axial gradient along x or y.
	/// </summary>
	public class PDFLinearGradientPattern : PDFShadingPattern
	{
		private bool isHorizontal = true;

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
				PDFDictionary shading = RawGraphicsContainer.Dictionary.GetDictionary("/Shading", null);
				if (shading == null)
				{
					shading = new PDFDictionary();
					shading.SetInteger("/ShadingType", 2);
					RawGraphicsContainer.Dictionary.SetDictionary("/Shading", shading);
				}
				shading.SetArray("/Coords", new PDFArray(value));
			}
		}
	}
}
