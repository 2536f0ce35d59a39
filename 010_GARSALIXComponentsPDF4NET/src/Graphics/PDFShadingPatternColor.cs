/*
 * Wraps a shading pattern as a color in a pattern color space, so drawing code can fill or stroke
 * with it. The pattern is kept only inside that color space and read back through Pattern, which
 * Clone, Equals, GetHashCode and ToString all use. The stroke and fill strings are the pattern's
 * name followed by SCN or scn, the PDF operators that set the stroking and non-stroking color.
 * SetColorComponents treats a four-value array as gradient coordinates for linear gradient
 * patterns.
 */
namespace GARSALIX.Components.PDF4NET.Graphics
{
    using GARSALIX.Components.PDF4NET.Graphics.ColorSpaces;

    public class PDFShadingPatternColor : PDFColor
    {
        public PDFShadingPatternColor(PDFShadingPattern shadingPattern) : base(new PDFPatternColorSpace(shadingPattern))
        {
        }

        public override object Clone()
        {
            // The clone holds the same pattern object rather than a copy.
            PDFShadingPatternColor color = new PDFShadingPatternColor(this.Pattern);
            return color;
        }

        public override bool Equals(object obj)
        {
            PDFShadingPatternColor color = obj as PDFShadingPatternColor;
            if (color == null)
            {
                return false;
            }
            return ((color.Pattern == this.Pattern) ? true : false);
        }

        public override int GetHashCode()
        {
            return this.Pattern.GetHashCode();
        }

        internal override string ToStrokeColorString()
        {
            return (this.ToString() + " SCN");
        }

        internal override string ToFillColorString()
        {
            return (this.ToString() + " scn");
        }

        internal override double[] ToColorComponents()
        {
            // This is a single zero, since a pattern color carries no numeric components of its
            // own.
            double[] numArray = new double[1];
            return numArray;
        }

        internal override void SetColorComponents(double[] values)
        {
            // Any pattern that is not a linear gradient is left unchanged.
            PDFLinearGradientPattern pattern = this.Pattern as PDFLinearGradientPattern;
            if (pattern != null)
            {
                if (pattern.IsHorizontal)
                {
                    // Horizontal gradients keep only the x values, so {10, 5, 90, 40} becomes {10,
                    // 0, 90, 0}. This branch reads the entries at indexes 0 and 2, and the
                    // vertical branch reads those at 1 and 3.
                    pattern.Coordinates = new double[] { values[0], 0.0, values[2], 0.0 };
                }
                else
                {
                    // With the same input, the vertical branch gives {0, 5, 0, 40}.
                    pattern.Coordinates = new double[] { 0.0, values[1], 0.0, values[3] };
                }
            }
        }

        public override string ToString()
        {
            return this.Pattern.Name;
        }

        public PDFShadingPattern Pattern
        {
            get
            {
                // The result is null when the pattern held by the color space is not a shading
                // pattern.
                return ((base.ColorSpace as PDFPatternColorSpace).Pattern as PDFShadingPattern);
            }
        }
    }
}
