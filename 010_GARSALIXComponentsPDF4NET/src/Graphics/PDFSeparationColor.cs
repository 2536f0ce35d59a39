/*
 * Models one tint of a separation color space: the tint is clamped to 0..1 and written as the
 * operand of the PDF SCN (stroke) and scn (fill) operators. Equality compares both color space and
 * tint.
 */
using System;
using System.Globalization;
using GARSALIX.Components.PDF4NET.Graphics.ColorSpaces;

namespace GARSALIX.Components.PDF4NET.Graphics
{
	public class PDFSeparationColor : PDFColor
	{
		private double tint = 1;

		public PDFSeparationColor(PDFSeparationColorSpace colorSpace) : base(colorSpace) { }

		public double Tint
		{
			get { return tint; }
			set
			{
				// Out-of-range input is clamped rather than rejected, e.g. 1.5 becomes 1 and -0.2
				// becomes 0.
				tint = value;

				if (tint < 0)
				{
					tint = 0;
				}

				if (tint > 1)
				{
					tint = 1;
				}
			}
		}

		public override string ToString()
		{
			// Invariant culture keeps a dot separator; six decimals at most, so 0.25 prints
			// "0.25".
			return string.Format(CultureInfo.InvariantCulture, "{0:0.######}", tint);
		}

		public override bool Equals(object obj)
		{
			PDFSeparationColor color = obj as PDFSeparationColor;
			if (color == null)
			{
				return false;
			}

			if (!this.ColorSpace.Equals(color.ColorSpace))
			{
				return false;
			}

			return color.Tint == this.Tint;
		}

		public override int GetHashCode()
		{
			return tint.GetHashCode();
		}

		internal override string ToStrokeColorString()
		{
			return ToString() + " SCN";
		}

		internal override string ToFillColorString()
		{
			return ToString() + " scn";
		}

		internal override double[] ToColorComponents()
		{
			return new double[] { tint };
		}

		internal override PDFRgbColor ToRgbColor()
		{
			// This class gives no RGB equivalent and returns null.
			return null;
		}

		public override object Clone()
		{
			PDFSeparationColor color = new PDFSeparationColor(this.ColorSpace as PDFSeparationColorSpace);
			color.Tint = this.Tint;
			return color;
		}
	}
}
