using System;
using GARSALIX.Components.PDF4NET.Cos;
using GARSALIX.Components.PDF4NET.Graphics.ColorSpaces;
using System.Globalization;

namespace GARSALIX.Components.PDF4NET.Graphics
{
    /// <summary>
    /// Represents a color value using an Indexed colorspace.
    /// </summary>
    public class PDFIndexedColor : PDFColor
    {
        #region DataMembers
        private int colorIndex;
        #endregion
 
        #region ...ctor
        /// <summary>
        /// Constructor to initialize a PDFIndexedColor using the provided PDFIndexedColorSpace object.
        /// </summary>
        /// <param name="colorSpace">PDFIndexedColorSpace object to associate with this color.</param>
        public PDFIndexedColor(PDFIndexedColorSpace colorSpace)
            :base(colorSpace)
        {
            // This check runs after the base constructor has already stored the argument.
            if (colorSpace == null)
            {
                throw new ArgumentNullException("colorSpace", "colorSpace cannot be null");
            }
        }
        #endregion

        #region ColorIndex
        /// <summary>
        /// Gets or sets the index value of the entry in the color lookup table for this color object. 
        /// The underlying PDFIndexedColorSpace object provides the PaletteData property from which this
        /// index is retrieved.
        /// </summary>
        public int ColorIndex
        {
            get
            {
                return colorIndex;
            }
            set
            {
                PDFIndexedColorSpace ics = ColorSpace as PDFIndexedColorSpace;
                // Only the upper bound is checked, against MaxIndex read from the color space on
                // each set. A new instance starts at index 0.
                if (value > ics.MaxIndex)
                {
                    throw new ArgumentOutOfRangeException("ColorIndex",
                        "ColorIndex cannot be greater than MaxIndex property of the underlying colorspace.");
                }
                colorIndex = value;
            }
        }
        #endregion

        #region ToString
        /// <summary>
        /// Returns a string representation of this object
        /// </summary>
        public override string ToString()
        {
            // The index is written as a single integer operand, e.g. "3 sc".
            return String.Format(CultureInfo.InvariantCulture, "{0}",
                colorIndex);
        }
        #endregion

        #region Equals
        /// <summary>
        /// Override Equals method to determine if another
        /// color object matches this one.
        /// </summary>
        /// <param name="obj">Color for comparison</param>
        /// <returns>bool value indicating equality</returns>
        public override bool Equals(object obj)
        {
            PDFIndexedColor ic = obj as PDFIndexedColor;
            if (ic == null)
            {
                return false;
            }
            // Only the index is compared, so equal indices in different indexed spaces are equal.
            return (ic.ColorIndex ==this.ColorIndex);
        }
        #endregion

        #region GetHashCode
        /// <summary>
        /// Returns a hash value for this color instance
        /// </summary>
        /// <returns></returns>
        public override int GetHashCode()
        {
            return colorIndex.GetHashCode();
        }
        #endregion

        #region ICloneable Members
        /// <summary>
        /// Creates a new PDFColor object that is a deep copy of this one.
        /// </summary>
        public override object Clone()
        {
            // The clone shares the color space, and the index goes through the MaxIndex check
            // again.
            PDFIndexedColor c=new PDFIndexedColor(ColorSpace as PDFIndexedColorSpace);
            c.ColorIndex = this.ColorIndex;
            return c;
        }

        #endregion

        #region ToColorComponents
        internal override double[] ToColorComponents()
        {
            // The index is returned as its double value, e.g. 3 becomes 3.0.
            return new double[] { colorIndex };
        }
        #endregion
    }
}
