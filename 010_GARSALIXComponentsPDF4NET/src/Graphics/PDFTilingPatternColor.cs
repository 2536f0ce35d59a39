/*
 * Wraps a tiling pattern as a color, using a pattern color space built by the constructor, and
 * reads the pattern back through Pattern. The fill and stroke strings pair the pattern's name with
 * the scn and SCN operators. Equality, hashing and ToString all go through that pattern. Unlike
 * the shading pattern color, it does not override SetColorComponents.
 */
namespace GARSALIX.Components.PDF4NET.Graphics
{
    using GARSALIX.Components.PDF4NET.Graphics.ColorSpaces;

    public class PDFTilingPatternColor : PDFColor
    {
        public PDFTilingPatternColor(PDFTilingPattern tillingPattern) : base(new PDFPatternColorSpace(tillingPattern))
        {
        }

        public override object Clone()
        {
            // The clone shares the pattern rather than copying it.
            PDFTilingPatternColor color = new PDFTilingPatternColor(this.Pattern);
            return color;
        }

        public override bool Equals(object obj)
        {
            PDFTilingPatternColor color = obj as PDFTilingPatternColor;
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
            // This is a single zero component, since the pattern itself supplies the paint.
            double[] numArray = new double[1];
            return numArray;
        }

        public override string ToString()
        {
            return this.Pattern.Name;
        }

        public PDFTilingPattern Pattern
        {
            get
            {
                // Casts the pattern held by the color space back to a tiling pattern, and gives
                // null when it is some other kind.
                return ((base.ColorSpace as PDFPatternColorSpace).Pattern as PDFTilingPattern);
            }
        }
    }
}
