using System;
using System.Text;
using GARSALIX.Components.PDF4NET;
using GARSALIX.Components.PDF4NET.Cos;
using GARSALIX.Components.PDF4NET.Functions;

namespace GARSALIX.Components.PDF4NET.Graphics.ColorSpaces
{
    /// <summary>
    /// Encapsulates properties and operations related to the Separation colorspace.
    /// </summary>
    public class PDFSeparationColorSpace : PDFColorSpace
    {
        #region DataMembers
        private PDFFunction tintTransform;
        private PDFColorSpace alternateColorSpace;
        #endregion

        #region PDFSeparationColorSpace(...)
        /// <summary>
        /// Expects [/Separation name alternate tintTransform]. Element 2 becomes the alternate
        /// space and element 3 the tint function.
        /// </summary>
        public PDFSeparationColorSpace(PDFArray rawColorSpace)
            : base(rawColorSpace)
        {
            PDFObject alternateColorSpace = RawSeparationColorSpace.GetItem(2);
            this.alternateColorSpace = PDFColorSpace.GetColorSpace(alternateColorSpace);

            // A dictionary found in element 3 is wrapped and written back. Element 3 then holds
            // the same object the tint function is built from.
            PDFCosObject tintTransformFunction = RawSeparationColorSpace.GetCosObject(3);
            if (tintTransformFunction == null)
            {
                //sometimes the tint transfrom function is put in there directly as a dictionary
                PDFDictionary tintTransDict = RawSeparationColorSpace.GetDictionary(3);
                if (tintTransDict != null) 
                {
                    tintTransformFunction = new PDFCosObject(tintTransDict);
                    RawSeparationColorSpace[3] = tintTransformFunction;
                }
            }
            // If element 3 is neither form, tintTransform stays null and ToRgb returns black.
            if (tintTransformFunction != null)
            {
                this.tintTransform = PDFFunction.CreateFunction(tintTransformFunction);
            }

            this.type = PDFColorSpaceType.Separation;
        }

        /// <summary>
        /// Creates a new instance of PDFSeparationColorSpace initialized as default.
        /// Additional properties should be set to specify the underlying colorant name and
        /// tint transformation function.
        /// This instance is set to use a CMYK alternate colorspace.
        /// </summary>
        public PDFSeparationColorSpace()
            : base(new PDFArray())
        {
            // The Add order fixes indices 0-3, which the TintTransform, Colorant and
            // AlternateColorSpace setters overwrite by position.
            RawSeparationColorSpace.Add(new PDFName("/Separation"));
            RawSeparationColorSpace.Add(new PDFName("/All"));
            this.alternateColorSpace = new PDFDeviceColorSpace(PDFDeviceColorSpaceType.DeviceCMYK);
            RawSeparationColorSpace.Add(alternateColorSpace.RawColorSpace);
            // The {dup dup dup} function copies the single tint into four outputs, so tint 0.5
            // becomes C=M=Y=K=0.5 in the CMYK alternate.
            this.tintTransform = new PDFType4Function();
            this.tintTransform.Domain = new double[] { 0.0, 1.0 };
            this.tintTransform.Range = new double[] { 0.0, 1.0, 0.0, 1.0, 0.0, 1.0, 0.0, 1.0 };
            ((this.tintTransform as PDFType4Function)).Stream = Encoding.ASCII.GetBytes("{dup dup dup}");
            RawSeparationColorSpace.Add(this.tintTransform.RawFunction);
            this.type = PDFColorSpaceType.Separation;
        }
        #endregion

        #region RawSeparationColorSpace
        internal PDFArray RawSeparationColorSpace
        {
            get
            {
                return this.RawColorSpace as PDFArray;
            }
        }
        #endregion

        #region TintTransform
        /// <summary>
        /// Gets or sets the PDFFunction object used by this Separation colorspace to convert
        /// tint values into the alternate colorspace.
        /// </summary>
        public PDFFunction TintTransform
        {
            get
            {
                return this.tintTransform;
            }
            set
            {
                if (value == null)
                {
                    throw new ArgumentNullException("TintTransform",
                        "TintTransform cannot be null");
                }

                tintTransform = value;
                // Keeps raw element 3 in step with the stored function.
                RawSeparationColorSpace[3] = tintTransform.RawFunction;
            }
        }
        #endregion

        #region Colorant
        /// <summary>
        /// Gets or sets the name of the colorant represented by this Separation colorspace.
        /// </summary>
        public string Colorant
        {
            get
            {
                // The stored name begins with "/", which is dropped before decoding. The setter
                // encodes the value and adds the "/" back.
                string colorantName = RawSeparationColorSpace.GetString(1).Substring(1);
                return PDFHelper.DecodeName(colorantName);
            }
            set
            {
                if (value == null || value.Length == 0)
                {
                    throw new ArgumentException("Colorant name cannot be null or empty", "Colorant");
                }
                RawSeparationColorSpace[1] = new PDFName("/" + PDFHelper.EncodeName(value));
            }
        }
        #endregion

        #region AlternateColorSpace
        /// <summary>
        /// Gets or sets the colorspace used by this Separation colorspace when converting to RGB
        /// </summary>
        public PDFColorSpace AlternateColorSpace
        {
            get
            {
                return this.alternateColorSpace;
            }
            set
            {
                if (value == null)
                {
                    throw new ArgumentNullException("AlternateColorSpace",
                        "AlternateColorSpace cannot be null");
                }
                this.alternateColorSpace = value;
                // Keeps raw element 2 in step with the stored alternate space.
                RawSeparationColorSpace[2] = alternateColorSpace.RawColorSpace;
            }
        }
        #endregion         

        #region ToRgb
        /// <summary>
        /// Converts the provided color components from this colorspace to RGB color components
        /// </summary>
        /// <param name="colorComponents">The color components to convert. This array
        /// must contain the single tint value.</param>
        /// <returns>PDFRgbColor object</returns>
        internal override PDFRgbColor GetColor(double[] colorComponents)
        {
            // Any combination of output count and alternate type not handled below leaves this
            // black.
            PDFColor c = new PDFRgbColor(0, 0, 0);

            //should only be one value for tint transform input
            if (tintTransform != null &&
                tintTransform.InputValueCount == 1)
            {
                // The function output count must agree with the alternate space type: 4 for
                // DeviceCMYK or ICCBased, 3 for an RGB type, ICCBased or Lab, and 1 for
                // DeviceGray.
                if (this.tintTransform.OutputValueCount == 4)
                {
                    double[] cmykValues = this.tintTransform.Process(colorComponents);
                    if (this.alternateColorSpace.Type == PDFColorSpaceType.DeviceCMYK ||
                        this.alternateColorSpace.Type == PDFColorSpaceType.ICCBased)
                    {
                        c = new PDFCmykColor(
                            cmykValues[0],
                            cmykValues[1],
                            cmykValues[2],
                            cmykValues[3]);
                    }
                }
                else if (tintTransform.OutputValueCount == 3)
                {
                    double[] rgbValues = this.tintTransform.Process(colorComponents);
                    if (this.alternateColorSpace.Type == PDFColorSpaceType.DeviceRGB ||
                        this.alternateColorSpace.Type == PDFColorSpaceType.CalRGB ||
                        this.alternateColorSpace.Type == PDFColorSpaceType.ICCBased)
                    {
                        c = new PDFRgbColor(
                             (byte) (255.0 * rgbValues[0] + 0.5), // rounding
                             (byte) (255.0 * rgbValues[1] + 0.5), // rounding
                             (byte) (255.0 * rgbValues[2] + 0.5) // rounding
                             );
                    }
                    else if (this.alternateColorSpace.Type == PDFColorSpaceType.Lab)
                    {
                        // Lab conversion clamps a* and b* in the evaluated array in place.
                        c = this.alternateColorSpace.GetColor(rgbValues);
                    }
                }
                else if (tintTransform.OutputValueCount == 1)
                {
                    double[] grayValues = tintTransform.Process(colorComponents);
                    if (this.alternateColorSpace.Type == PDFColorSpaceType.DeviceGray)
                    {
                        c = new PDFGrayColor(grayValues[0]);
                    }
                } 
            }
            return c.ToRgbColor();
        }
        #endregion
    }
}
