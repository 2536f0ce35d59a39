using System;
using GARSALIX.Components.PDF4NET.Graphics.ColorSpaces;
using GARSALIX.Components.PDF4NET.Cos;
using System.Globalization;

namespace GARSALIX.Components.PDF4NET.Graphics
{
    /// <summary>
    /// Encapsulates color operations and properties based on the CalGray colorspace.
    /// </summary>
    public class PDFCalGrayColor : PDFColor
    {
        #region DataMembers
        private double gray;
        #endregion

        #region PDFCalGrayColor
        /// <summary>
        /// Constructor to initialize a PDFCalGrayColor using the provided PDFCalGrayColorSpace.
        /// </summary>
        /// <param name="colorSpace">PDFCalGrayColorSpace used by this color.</param>
        public PDFCalGrayColor(PDFCalGrayColorSpace colorSpace)
            : base(colorSpace)
        {
        }
        #endregion

        #region Gray
        /// <summary>
        /// Specifies the gray level to use when painting operations are performed
        /// within a graphics context. Values can range from 0.0 (black) to 1.0 (white)
        /// </summary>
        public double Gray
        {
            get
            {
                return gray;
            }
            set
            {
                // Only values in [0, 1] are accepted. A new instance starts at 0.
                if (value < 0 || value > 1)
                {
                    throw new ArgumentOutOfRangeException("Gray",
                        "Gray level must be between 0 and 1");
                }
                gray = value;
            }
        }
        #endregion

        #region ToString
        /// <summary>
        /// Returns a string representation of this object
        /// </summary>
        public override string ToString()
        {
            // Invariant culture keeps '.' as the decimal separator in page content, whatever the
            // locale. Up to six decimals are written, so 1/3 becomes "0.333333" and 0.5 becomes
            // "0.5".
            return String.Format(CultureInfo.InvariantCulture, "{0:0.######}", gray);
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
            PDFCalGrayColor color = obj as PDFCalGrayColor;
            if (color == null)
            {
                return false;
            }

            // Equality needs color spaces that are equal by their own Equals, plus an exact double
            // match on gray.
            if (!this.ColorSpace.Equals(color.ColorSpace))
            {
                return false;
            }

            return (color.Gray == this.Gray);
        }
        #endregion

        #region GetHashCode
        /// <summary>
        /// Returns a hash value for this color instance
        /// </summary>
        /// <returns></returns>
        public override int GetHashCode()
        {
            // Hashes gray only, which stays consistent with Equals because equal colors have equal
            // gray.
            return gray.GetHashCode();
        }
        #endregion

        #region ICloneable Members
        /// <summary>
        /// Creates a new PDFColor object that is a deep copy of this one.
        /// </summary>
        public override object Clone()
        {
            // The clone shares the color space and copies gray through the range-checked setter.
            PDFCalGrayColor result = new PDFCalGrayColor(this.ColorSpace as PDFCalGrayColorSpace);
            result.Gray = this.Gray;

            return result;
        }
        #endregion

        #region ToColorComponents
        internal override double[] ToColorComponents()
        {
            return new double[] { this.gray};
        }
        #endregion
        
    } 
}
