using System;
using GARSALIX.Components.PDF4NET.Cos;
using GARSALIX.Components.PDF4NET.Graphics.ColorSpaces;
using System.Globalization;

namespace GARSALIX.Components.PDF4NET.Graphics
{
    /// <summary>
    /// Represents a device color value using the Cyan, Magenta, Yellow, and Black values of the color.
    /// </summary>
    public class PDFCmykColor : PDFDeviceColor
    {
        #region DataMembers
        private double cyan;
        private double magenta;
        private double yellow;
        private double black;
        #endregion

        #region PDFCmykColor
        /// <summary>
        /// Constructor to initialize a black CMYK color
        /// </summary>
        public PDFCmykColor()
            : base(new PDFDeviceColorSpace(PDFDeviceColorSpaceType.DeviceCMYK))
        {
            // The parameterless constructor produces black (K = 1).
            black = 1.0;
        } 
        #endregion

        #region PDFCmykColor(...)
        /// <summary>
        /// Constructor to initialize a PDFCmykColor using the provided values.
        /// Each value must by between 0.0 and 1.0 and represents a percentage of color
        /// saturation to use for the respective component.
        /// </summary>
        /// <param name="c">Value to use for the cyan color component</param>
        /// <param name="m">Value to use for the magenta color component</param>
        /// <param name="y">Value to use for the yellow color component</param>
        /// <param name="k">Value to use for the black color component</param>
        public PDFCmykColor(double c, double m, double y, double k)
            : this()
        {
            // Values are stored without the [0, 1] check the property setters apply.
            cyan = c;
            magenta = m;
            yellow = y;
            black = k;

        }
        #endregion

        #region C
        /// <summary>
        /// Specifies the cyan component to use when painting operations are performed
        /// within a graphics context for stroking. Values can range from 0.0 to 1.0.
        /// </summary>
        public double C
        {
            get
            {
                return cyan;
            }
            set
            {
                if (value < 0 || value > 1)
                {
                    throw new ArgumentOutOfRangeException("C", "Value must be between 0 and 1");
                }
                cyan = value;
            }
        }
        #endregion

        #region M
        /// <summary>
        /// Specifies the magenta component to use when painting operations are performed
        /// within a graphics context for stroking. Values can range from 0.0 to 1.0.
        /// </summary>
        public double M
        {
            get
            {
                return magenta;
            }
            set
            {
                if (value < 0 || value > 1)
                {
                    throw new ArgumentOutOfRangeException("M", "Value must be between 0 and 1");
                }
                magenta = value;
            }
        }
        #endregion

        #region Y
        /// <summary>
        /// Specifies the yellow component to use when painting operations are performed
        /// within a graphics context for stroking. Values can range from 0.0 to 1.0.
        /// </summary>
        public double Y
        {
            get
            {
                return yellow;
            }
            set
            {
                if (value < 0 || value > 1)
                {
                    throw new ArgumentOutOfRangeException("Y", "Value must be between 0 and 1");
                }
                yellow = value;
            }
        }
        #endregion

        #region K
        /// <summary>
        /// Specifies the black, or "K" component to use when painting operations are performed
        /// within a graphics context for stroking. Values can range from 0.0 to 1.0.
        /// </summary>
        public double K
        {
            get
            {
                return black;
            }
            set
            {
                if (value < 0 || value > 1)
                {
                    throw new ArgumentOutOfRangeException("K", "Value must be between 0 and 1");
                }
                black = value;
            }
        }
        #endregion

        #region ToString
        /// <summary>
        /// Returns a string representation of this object
        /// </summary>
        public override string ToString()
        {
            // Invariant culture with up to eight decimals per component, in C M Y K order.
            return String.Format(CultureInfo.InvariantCulture, "{0:0.########} {1:0.########} {2:0.########} {3:0.########}",
                cyan, magenta, yellow, black);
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
            PDFCmykColor color = obj as PDFCmykColor;
            if (color == null)
            {
                return false;
            }

            // Only the four components are compared, not the color space.
            return (color.C == C &&
                color.M == M &&
                color.Y == Y &&
                color.K == K);
        }
        #endregion

        #region GetHashCode
        /// <summary>
        /// Returns a hash value for this color instance
        /// </summary>
        /// <returns></returns>
        public override int GetHashCode()
        {
            // Different colors can collide: (0.1, 0, 0, 0) and (0, 1, 0, 0) both give 100.0.
            return ((cyan * 1000.0) + (magenta * 100.0) + (yellow * 10.0) + black).GetHashCode();
        }
        #endregion

        #region ICloneable Members
        /// <summary>
        /// Creates a new PDFColor object that is a deep copy of this one.
        /// </summary>
        public override object Clone()
        {
            // The copy goes through the range-checked setters. A color built with out-of-range
            // values therefore throws ArgumentOutOfRangeException when cloned.
            PDFCmykColor result = new PDFCmykColor();
            result.C = this.C;
            result.M = this.M;
            result.Y = this.Y;
            result.K = this.K;

            return result;
        }
        #endregion

        #region ToColorComponents
        internal override double[] ToColorComponents()
        {
            return new double[] { cyan, magenta, yellow, black };
        }
        #endregion

        #region ToRgbColor
        internal override PDFRgbColor ToRgbColor()
        {
            // Each channel works out to (1 - ink) * (1 - K). Example: C=0.5, M=Y=0, K=0.5 gives
            // red 0.25 and green/blue 0.5, so RGB (64, 128, 128).
            double red = (cyan * (1 - black) + black);
            double green = (magenta * (1 - black) + black);
            double blue = (yellow * (1 - black) + black);
            red = (byte)((1 - red) * 255.0 + 0.5);
            green = (byte)((1 - green) * 255.0 + 0.5);
            blue = (byte)((1 - blue) * 255.0 + 0.5);
            return new PDFRgbColor((byte)red, (byte)green, (byte)blue);
        }
        #endregion
    }
}
