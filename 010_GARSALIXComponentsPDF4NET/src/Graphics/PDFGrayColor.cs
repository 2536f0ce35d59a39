using System;
using GARSALIX.Components.PDF4NET.Cos;
using GARSALIX.Components.PDF4NET.Graphics.ColorSpaces;
using System.Globalization;

namespace GARSALIX.Components.PDF4NET.Graphics
{
    /// <summary>
    /// Represents a device color value using the Gray colorspace.
    /// </summary>
    public class PDFGrayColor : PDFDeviceColor
    {
        #region DataMembers
        private double gray;
        #endregion

        #region PDFGrayColor
        /// <summary>
        /// Constructor to initialize a black gray color
        /// </summary>
        public PDFGrayColor()
            : base(new PDFDeviceColorSpace(PDFDeviceColorSpaceType.DeviceGray))
        {
            // The parameterless constructor produces black (0).
            gray = 0;
        } 
        #endregion

        #region PDFGrayColor(...)
        /// <summary>
        /// Constructor to initialize a PDFGrayColor using the provided values.
        /// Values must by between 0.0 and 1.0, where 0.0 is black, and 1.0 is white.
        /// </summary>
        /// <param name="g">Value to use for the gray color level</param>
        public PDFGrayColor(double g)
            : this()
        {
            // The value is stored without the [0, 1] check the G setter applies.
            gray = g;
        }
        #endregion

        #region G
        /// <summary>
        /// Specifies the gray color level to use when painting operations are performed
        /// within a graphics context for stroking. Values can range from 0.0 (black) to 1.0 (white).
        /// </summary>
        public double G
        {
            get
            {
                return gray;
            }
            set
            {
                if (value < 0 || value > 1)
                {
                    throw new ArgumentOutOfRangeException("G", "Value must be between 0 and 1");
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
            // Invariant culture with up to six decimals, so 0.25 is written "0.25".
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
            PDFGrayColor color = obj as PDFGrayColor;
            if (color == null)
            {
                return false;
            }

            // The color space is not compared, since every instance here uses its own DeviceGray
            // space.
            return (color.gray == this.gray);
        }
        #endregion

        #region GetHashCode
        /// <summary>
        /// Returns a hash value for this color instance
        /// </summary>
        /// <returns></returns>
        public override int GetHashCode()
        {
            return gray.GetHashCode();
        }
        #endregion

        #region ICloneable Members
        /// <summary>
        /// Creates a new PDFColor object that is a deep copy of this one.
        /// </summary>
        public override object Clone()
        {
            // Clone uses the constructor, so a value that was never range-checked is copied
            // without throwing.
            PDFGrayColor result = new PDFGrayColor(this.G);

            return result;
        }
        #endregion

        #region ToColorComponents
        internal override double[] ToColorComponents()
        {
            return new double[] { gray };
        }
        #endregion

        #region ToRgbColor
        internal override PDFRgbColor ToRgbColor()
        {
            // All three channels use the same rounded byte, so gray 0.5 becomes (128, 128, 128).
            return new PDFRgbColor(
                (byte)(255.0 * gray + 0.5), // rounding
                (byte)(255.0 * gray + 0.5), // rounding
                (byte)(255.0 * gray + 0.5) // rounding
                );
        }
        #endregion
    }
}
