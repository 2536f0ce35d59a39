using System;
using GARSALIX.Components.PDF4NET.Graphics.ColorSpaces;
using GARSALIX.Components.PDF4NET.Cos;
using System.Globalization;

namespace GARSALIX.Components.PDF4NET.Graphics
{
    /// <summary>
    /// Encapsulates color operations and properties based on the PDFCalRgbColorSpace colorspace.
    /// </summary>
    public class PDFCalRgbColor : PDFColor
    {
        #region DataMembers
        private double red;
        private double green;
        private double blue;
        #endregion

        #region PDFCalRgbColor(...)
        /// <summary>
        /// Constructor to initialize a PDFCalRgbColor using the provided PDFCalRgbColorSpace.
        /// </summary>
        /// <param name="colorSpace">PDFCalRgbColorSpace used by this color.</param>
        public PDFCalRgbColor(PDFCalRgbColorSpace colorSpace)
            : base(colorSpace)
        {
        }
        #endregion

        #region Red
        /// <summary>
        /// Specifies the red component to use when painting operations are performed
        /// within a graphics context. Values can range from 0.0 to 1.0.
        /// </summary>
        public double Red
        {
            get
            {
                return red;
            }
            set
            {
                // Each channel only accepts values in [0, 1]. A new instance starts at 0, 0, 0.
                if (value < 0 || value > 1)
                {
                    throw new ArgumentOutOfRangeException("Red", "Red level must be between 0 and 1");
                }
                red = value;
            }
        }
        #endregion

        #region Green
        /// <summary>
        /// Specifies the green component to use when painting operations are performed
        /// within a graphics context. Values can range from 0.0 to 1.0.
        /// </summary>
        public double Green
        {
            get
            {
                return green;
            }
            set
            {
                if (value < 0 || value > 1)
                {
                    throw new ArgumentOutOfRangeException("Green", "Green level must be between 0 and 1");
                }
                green = value;
            }
        }
        #endregion

        #region Blue
        /// <summary>
        /// Specifies the blue component to use when painting operations are performed
        /// within a graphics context. Values can range from 0.0 to 1.0.
        /// </summary>
        public double Blue
        {
            get
            {
                return blue;
            }
            set
            {
                if (value < 0 || value > 1)
                {
                    throw new ArgumentOutOfRangeException("Blue", "Blue level must be between 0 and 1");
                }
                blue = value;
            }
        }
        #endregion

        #region ToString
        /// <summary>
        /// Returns a string representation of this object
        /// </summary>
        public override string ToString()
        {
            // Invariant culture with up to eight decimals, so (1, 0.5, 0.25) is written "1 0.5
            // 0.25".
            return String.Format(CultureInfo.InvariantCulture, "{0:0.########} {1:0.########} {2:0.########}",
                red, green, blue);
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
            PDFCalRgbColor color = obj as PDFCalRgbColor;
            if (color == null)
            {
                return false;
            }

            // Colors in different CalRGB spaces are never equal, even with the same components.
            if (!this.ColorSpace.Equals(color.ColorSpace))
            {
                return false;
            }

            return (color.Red == this.Red &&
                color.Green == this.Green &&
                color.Blue == this.Blue);
        }
        #endregion

        #region GetHashCode
        /// <summary>
        /// Returns a hash value for this color instance
        /// </summary>
        /// <returns></returns>
        public override int GetHashCode()
        {
            // Different colors can share a hash: (0.1, 0, 0) and (0, 1, 0) both give 10.0. Equal
            // colors always give equal hashes.
            return ((red * 100.0) + (green * 10.0) + blue).GetHashCode();
        }
        #endregion

        #region ICloneable Members
        /// <summary>
        /// Creates a new PDFColor object that is a deep copy of this one.
        /// </summary>
        public override object Clone()
        {
            // The clone shares the color space and copies the channels through the range-checked
            // setters.
            PDFCalRgbColor result = new PDFCalRgbColor(this.ColorSpace as PDFCalRgbColorSpace);
            result.Red = this.Red;
            result.Green = this.Green;
            result.Blue = this.Blue;

            return result;
        }
        #endregion

        #region ToColorComponents
        internal override double[] ToColorComponents()
        {
            // Components are ordered red, green, blue, matching ToString.
            return new double[] { this.red, this.green, this.blue };
        }
        #endregion
    }  
}
