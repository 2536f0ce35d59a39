using GARSALIX.Components.PDF4NET;
using GARSALIX.Components.PDF4NET.Cos;

namespace GARSALIX.Components.PDF4NET.Graphics.ColorSpaces
{
    /// <summary>
    /// Encapsulates properties and operations related to the Pattern colorspace.
    /// </summary>
    public class PDFPatternColorSpace : PDFColorSpace
    {
        #region DataMembers
        private PDFPattern pattern;
        #endregion

        #region PDFPatternColorSpace()
        /// <summary>
        /// Creates a new instance of PDFPatternColorSpace initialized from a PDFPattern object.
        /// </summary>
        /// <param name="pattern">A PDFPattern object to use as the basis of this colorspace</param>
        public PDFPatternColorSpace(PDFPattern pattern)
            : base(pattern.RawGraphicsContainer)
        {
            this.pattern = pattern;
            this.type=PDFColorSpaceType.Pattern;
        }
        #endregion

        #region Name
        /// <summary>
        /// Always "/Pattern", whatever the pattern's raw object contains.
        /// </summary>
        internal override string Name
        {
            get
            {
                return "/Pattern";
            }
        }
        #endregion

        #region Pattern
        /// <summary>
        /// Gets the PDF Pattern object used to initialize this colorspace.
        /// </summary>
        public PDFPattern Pattern
        {
            get
            {
                return pattern;
            }
        }
        #endregion
    }
}
