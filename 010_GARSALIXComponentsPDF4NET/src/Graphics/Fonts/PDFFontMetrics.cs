using System.Text;
using GARSALIX.Components.PDF4NET.Cos;

namespace GARSALIX.Components.PDF4NET.Graphics.Fonts
{
    /// <summary>
    /// Represents the metrics of a specific font. 
    /// </summary>
    public class PDFFontMetrics
    {
        private string name;
        private double ascent;
        private double descent;
        private double leading;
        private double capHeight;
        private double xHeight;
        private double stemV;
        private double stemH;
        private double avgWidth;
        private double maxWidth;
        private PDFRectangle bBox;


        internal PDFFontMetrics(string name, double ascent, double descent, double leading, double capHeight, double xHeight, double stemV, double stemH, double avgWidth, double maxWidth, string bBox)
        {
            this.name = name;
            this.ascent = ascent;
            this.descent = descent;
            this.leading = leading;
            this.capHeight = capHeight;
            this.xHeight = xHeight;
            this.stemV = stemV;
            this.stemH = stemH;
            this.avgWidth = avgWidth;
            this.maxWidth = maxWidth;

            // An unreadable bounding box string leaves bBox at its default instead of failing
            // construction.
            try
            {
                // ReadBBox is expected to return at least four numbers, read as two corners.
                float[] bb = CosParser.ParseRealArray(Encoding.ASCII.GetBytes(bBox));

                this.bBox = new PDFRectangle(bb[0], bb[1], bb[2], bb[3]);
            }
            catch
            {
            }
        }

        /// <summary>
        /// Gets the PostScript name of the font.
        /// </summary>
        public string Name
        {
            get { return this.name; }
        }

        /// <summary>
        /// Gets the typographic ascent of the font.
        /// </summary>
        public double Ascent
        {
            get { return this.ascent; }
        }

        /// <summary>
        /// Gets the typographic descent of the font.
        /// </summary>
        public double Descent
        {
            get { return this.descent; }
        }

        /// <summary>
        /// Gets the leading of the font.
        /// </summary>
        public double Leading
        {
            get { return this.leading; }
        }

        /// <summary>
        /// Gets cap height. 
        /// </summary>
        public double CapHeight
        {
            get { return this.capHeight; }
        }

        /// <summary>
        /// Gets the height of lowercase "x". 
        /// </summary>
        public double XHeight
        {
            get { return this.xHeight; }
        }

        /// <summary>
        /// Gets the thickness of the vertical stems of the glyphs.
        /// </summary>
        public double StemV
        {
            get { return this.stemV; }
        }

        /// <summary>
        /// Gets the thickness of the horizontal stems of the glyphs.
        /// </summary>
        public double StemH
        {
            get { return this.stemH; }
        }

        /// <summary>
        /// Gets the average width of characters of the font. 
        /// </summary>
        public double AverageWidth
        {
            get { return this.avgWidth; }
        }

        /// <summary>
        /// Gets the maximum width of a character in the font.
        /// </summary>
        public double MaxWidth
        {
            get { return this.maxWidth; }
        }

        /// <summary>
        /// Gets the bounding box of the font. 
        /// </summary>
        /// <value>The rectangle in which all of the glyphs lie.</value>
        public PDFRectangle BoundingBox
        {
            get { return this.bBox; }
        }
    }
}
