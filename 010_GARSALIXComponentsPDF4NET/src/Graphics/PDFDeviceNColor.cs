using System;
using GARSALIX.Components.PDF4NET.Cos;
using GARSALIX.Components.PDF4NET.Graphics.ColorSpaces;
using System.Globalization;
using System.Text;

namespace GARSALIX.Components.PDF4NET.Graphics
{
    /// <summary>
    /// Represents a DeviceN color value.
    /// </summary>
    public class PDFDeviceNColor : PDFColor
    {
        #region DataMembers
        private double[] colorComponents;
        #endregion

        #region ...ctor
        /// <summary>
        /// Constructor to initialize a PDFDeviceNColor using the provided PDFDeviceNColorSpace object.
        /// </summary>
        /// <param name="colorSpace">PDFDeviceNColorSpace object to associate with this color.</param>
        public PDFDeviceNColor(PDFDeviceNColorSpace colorSpace)
            :base(colorSpace)
        {
            // This check runs after the base constructor has already stored the argument.
            if (colorSpace == null)
            {
                throw new ArgumentNullException("colorSpace", "colorSpace cannot be null");
            }

            // Starts with one zero component whatever the colorant count. Only the setter enforces
            // the count.
            colorComponents = new double[1];
        }
        #endregion

        #region ColorComponents
        /// <summary>
        /// Gets or sets the color component values for this object. The number of items
        /// in this array must match the number of colorant names on the underliying
        /// PDFDeviceNColorSpace object for this object.
        /// </summary>
        public double[] ColorComponents
        {
            get
            {
                return colorComponents;
            }
            set
            {
                if (value == null)
                {
                    throw new ArgumentNullException("ColorComponents",
                        "ColorComponents array cannot be null.");
                }

                PDFDeviceNColorSpace dnc = ColorSpace as PDFDeviceNColorSpace;
                // The length must equal the colorant count. The array is kept as given, so later
                // changes made by the caller show up in this color.
                if (value.Length != dnc.ColorantNames.Count)
                {
                    throw new ArgumentOutOfRangeException("ColorComponents",
                    "Array length must match the number of colorant names defined on the underlying DeviceN colorspace.");
                }

                colorComponents = value;
            }
        }
        #endregion

        #region ToString
        /// <summary>
        /// Returns a string representation of this object
        /// </summary>
        public override string ToString()
        {
            StringBuilder result = new StringBuilder();
            for (int i = 0; i < ColorComponents.Length; i++)
            {
                // Each value is followed by a space, so {0.5, 1} becomes "0.5 1 " before the SCN
                // or scn operator is appended.
                result.AppendFormat(CultureInfo.InvariantCulture, "{0:0.########} ",
                    colorComponents[i]);
            }

            return result.ToString();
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
            PDFDeviceNColor dc = obj as PDFDeviceNColor;
            if (dc == null)
            {
                return false;
            }
            if (!this.ColorSpace.Equals(dc.ColorSpace))
            {
                return false;
            }
            // Arrays of different lengths are never equal. Otherwise every component must match
            // exactly.
            if (ColorComponents.Length != dc.ColorComponents.Length)
            {
                return false;
            }
            bool equal = true;
            for (int i = 0; i < ColorComponents.Length; i++)
            {
                if (ColorComponents[i] != dc.ColorComponents[i])
                {
                    equal = false;
                    break;
                }
            }
            return equal;
        }
        #endregion

        #region GetHashCode
        /// <summary>
        /// Returns a hash value for this color instance
        /// </summary>
        /// <returns></returns>
        public override int GetHashCode()
        {
            // Component i is weighted by 10^i. mult is an int, so past the tenth component it
            // wraps in unchecked arithmetic. The hash stays consistent with Equals.
            int mult = 1;
            double val = 0.0;
            for (int i = 0; i < ColorComponents.Length; i++)
            {
                val += ColorComponents[i] * mult;
                mult = mult * 10;
            }
            return val.GetHashCode();
        }
        #endregion

        #region ToStrokeColorString
        internal override string ToStrokeColorString()
        {
            return ToString() + " SCN";
        }
        #endregion

        #region ToFillColorString
        internal override string ToFillColorString()
        {
            return ToString() + " scn";
        }
        #endregion

        #region ToColorComponents
        internal override double[] ToColorComponents()
        {
            // Returns the stored array itself, not a copy.
            return colorComponents;
        }
        #endregion

        #region ICloneable Members

        /// <summary>
        /// Creates a new PDFColor object that is a deep copy of this one.
        /// </summary>
        public override object Clone()
        {
            // The new array is stored directly with this color's length. Values are then
            // copied into it, so the clone does not share the array.
            PDFDeviceNColor c=new PDFDeviceNColor(ColorSpace as PDFDeviceNColorSpace);
            c.colorComponents=new double[this.ColorComponents.Length];
            for (int i=0;i<this.ColorComponents.Length;i++)
            {
                c.ColorComponents[i] = this.ColorComponents[i];
            }
            return c;
        }

        #endregion
    }
}
