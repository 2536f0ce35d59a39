using System;
using GARSALIX.Components.PDF4NET.Cos;
using GARSALIX.Components.PDF4NET.Graphics.ColorSpaces;

namespace GARSALIX.Components.PDF4NET.Graphics
{
    /// <summary>
    /// Represents a color value within a PDF graphic context.
    /// PDFColor is an abstract class that specifies members that must be implememnted in
    /// derived classes.
    /// </summary>
    public abstract class PDFColor : ICloneable
    {
        #region DataMembers
        /// <summary>
        /// The color space is stored by reference and shared with clones.
        /// </summary>
        private PDFColorSpace colorSpace;
        #endregion

        #region PDFColor(...)
        /// <summary>
        /// Constructor to initialize a PDFColor using the provided parameters.
        /// This constructor should be implemented by all derived classes to
        /// ensure the proper ColorSpace value is specified for the object.
        /// </summary>
        /// <param name="colorSpace">PDFColorSpace object to be used by this object</param>
        public PDFColor(PDFColorSpace colorSpace)
        {
            this.colorSpace = colorSpace;
        }
        #endregion

        #region ColorSpace
        /// <summary>
        /// Gets the underlying PDFColorspace object for this PDFColor instance.
        /// </summary>
        public PDFColorSpace ColorSpace
        {
            get
            {
                return colorSpace;
            }
        }
        #endregion

        #region GetHashCode
        /// <summary>
        /// Returns a hash value for this color instance
        /// </summary>
        /// <returns></returns>
        public override int GetHashCode()
        {
            // Falls back to the reference hash for subclasses that do not override it.
            return base.GetHashCode();
        }
        #endregion

        #region ToStrokeColorString
        internal virtual string ToStrokeColorString()
        {
            // ToString supplies the operands and the operator is appended, e.g. "0.5 SC". DeviceN
            // overrides this with SCN and scn.
            return ToString() + " SC";
        }
        #endregion

        #region ToFillColorString
        internal virtual string ToFillColorString()
        {
            return ToString() + " sc";
        }
        #endregion

        #region ToColorComponents
        internal virtual double[] ToColorComponents()
        {
            // The base returns no components and converts to black. Subclasses supply their own
            // values.
            return new double[0];
        }
        #endregion

        #region SetColorComponents
        internal virtual void SetColorComponents(double[] colorComponents)
        {
        }
        #endregion

        #region ToRgbColor
        internal virtual PDFRgbColor ToRgbColor()
        {
            return new PDFRgbColor(0, 0, 0);
        }
        #endregion

        #region ICloneable Members
        /// <summary>
        /// Creates a new PDFColor object that is a copy of this one.
        /// </summary>
        public virtual object Clone()
        {
            // Shallow copy, so the clone shares the color space object.
            return MemberwiseClone();
        }
        #endregion
    }
}
