using GARSALIX.Components.PDF4NET.Cos;
using GARSALIX.Components.PDF4NET.Graphics.ColorSpaces;
using GARSALIX.Components.PDF4NET.Graphics.Shadings;
using PdfContent;

namespace GARSALIX.Components.PDF4NET.Graphics
{
	/// <summary>
	/// Shadings and patterns on a canvas. Their points are in the canvas's top-left coordinates:
	/// a pattern is given the canvas's transform as its /Matrix, because pattern space is the
	/// container's default space, not the current one.
	/// </summary>
	public partial class PDFBasicCanvas
	{
		private double[] shapeBounds;

		/// <summary>
		/// Paints the shading over the whole drawing area (clipped to the area, extended as the
		/// shading says).
		/// </summary>
		public void DrawShading(PDFShading shading)
		{
			shading.WriteCoordinates();
			PDFDictionary resources = Resources;
			PDFDictionary shadings = resources.GetDictionary("/Shading", null);
			if (shadings == null)
			{
				shadings = new PDFDictionary();
				resources.SetDictionary("/Shading", shadings);
			}
			string name = null;
			foreach (string key in shadings.Keys)
				if (shadings.GetCosObject(key, null) == shading.ShadingObject)
					name = key;
			if (name == null)
			{
				name = "/Sh" + (shadings.Count + 1);
				shadings.SetCosObject(name, shading.ShadingObject);
			}
			System.IO.MemoryStream stream = Output;
			ContentStreamWriter.SaveState(stream);
			ContentStreamWriter.WriteShading(stream, name);
			ContentStreamWriter.RestoreState(stream);
		}

		/// <summary>
		/// Before a pattern colour is set: the pattern takes the canvas transform, and a linear
		/// gradient spans the shape being drawn.
		/// </summary>
		private void PreparePattern(PDFColor color)
		{
			PDFPatternColorSpace space = color.ColorSpace as PDFPatternColorSpace;
			if (space == null)
				return;
			space.Pattern.RawGraphicsContainer.Dictionary.SetArray("/Matrix", new PDFArray(Matrix));
			PDFShadingPattern shadingPattern = space.Pattern as PDFShadingPattern;
			if (shadingPattern != null && shadingPattern.Shading != null)
			{
				if (shapeBounds != null && color is PDFShadingPatternColor)
					color.SetColorComponents(shapeBounds);
				shadingPattern.Shading.WriteCoordinates();
			}
		}

		/// <summary>
		/// The transform from canvas coordinates to the container's space: the one the opening
		/// cm operators of WritePageRotation set up, as one matrix.
		/// </summary>
		internal double[] Matrix
		{
			get
			{
				double[] r = boundingRectangle ?? new double[] { 0, 0, 0, 0 };
				switch (Rotation)
				{
					case 90: return new double[] { 0, 1, 1, 0, r[0], r[1] };
					case 180: return new double[] { -1, 0, 0, 1, r[2], r[1] };
					case 270: return new double[] { 0, -1, -1, 0, r[2], r[3] };
					default: return new double[] { 1, 0, 0, -1, r[0], r[3] };
				}
			}
		}
	}
}
