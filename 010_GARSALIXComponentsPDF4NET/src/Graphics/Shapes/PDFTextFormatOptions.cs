/*
 * Holds text layout settings: line spacing, long-word breaking, clipping, orientation, alignment,
 * first-line indent and whitespace handling. The class only stores and returns these values and
 * does not check them; other code reads them when it lays out text.
 */
namespace GARSALIX.Components.PDF4NET.Graphics.Shapes
{
    public class PDFTextFormatOptions
    {
        /// <summary>
        /// Protected so derived option classes can set these two fields directly.
        /// </summary>
        protected double lineSpacing;
        protected bool breakLongWords;
        private PDFClipText clipText;
        private double orientation;
        private PDFTextAlign align;
        private double firstLineIndent;
        private bool keepWhiteSpaces;

        /// <summary>
        /// Defaults are glyph clipping, no rotation, zero extra line spacing, top-left alignment
        /// and collapsed whitespace. BreakLongWords and FirstLineIndent are not set here, so they
        /// start as false and 0.0.
        /// </summary>
        public PDFTextFormatOptions()
        {
            this.clipText = PDFClipText.ClipGlyphs;
            this.orientation = 0.0;
            this.lineSpacing = 0.0;
            this.align = PDFTextAlign.TopLeft;
            this.keepWhiteSpaces = false;
        }

        public double LineSpacing
        {
            get
            {
                return this.lineSpacing;
            }
            set
            {
                this.lineSpacing = value;
            }
        }

        public bool BreakLongWords
        {
            get
            {
                return this.breakLongWords;
            }
            set
            {
                this.breakLongWords = value;
            }
        }

        public PDFClipText ClipText
        {
            get
            {
                return this.clipText;
            }
            set
            {
                this.clipText = value;
            }
        }

        public double Orientation
        {
            get
            {
                return this.orientation;
            }
            set
            {
                this.orientation = value;
            }
        }

        public PDFTextAlign Align
        {
            get
            {
                return this.align;
            }
            set
            {
                this.align = value;
            }
        }

        public double FirstLineIndent
        {
            get
            {
                return this.firstLineIndent;
            }
            set
            {
                this.firstLineIndent = value;
            }
        }

        public bool KeepWhiteSpaces
        {
            get
            {
                return this.keepWhiteSpaces;
            }
            set
            {
                this.keepWhiteSpaces = value;
            }
        }
    }
}
