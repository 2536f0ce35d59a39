using System;
using System.Collections.Generic;
using GARSALIX.Components.PDF4NET;
using GARSALIX.Components.PDF4NET.Cos;

namespace GARSALIX.Components.PDF4NET.Graphics.ColorSpaces
{
    /// <summary>
    /// Encapsulates properties and operations related to the Lab colorspace.
    /// </summary>
    public class PDFLabColorSpace : PDFColorSpace
    {
        #region DataMembers
        /// <summary>
        /// Holds the range used by the most recent ToRgb call. Each call overwrites it, so it
        /// carries no state between conversions.
        /// </summary>
        private double[] componentRange;
        #endregion

        #region PDFLabColorSpace()
        /// <summary>
        /// If element 1 resolves to a PDFCosObject, that object's dictionary replaces it in place.
        /// WhitePoint, BlackPoint and Range all read element 1 as a dictionary, so they then see
        /// the Lab parameters.
        /// </summary>
        internal PDFLabColorSpace(PDFArray rawColorSpace)
            : base(rawColorSpace)
        {
            PDFCosObject tempLabDict = RawLabColorSpace.GetCosObject(1);
            if (tempLabDict != null)
            {
                RawLabColorSpace[1] = tempLabDict.Dictionary;
            }

            this.type = PDFColorSpaceType.Lab;
        }

        /// <summary>
        /// Creates a new instance of PDFLabColorSpace initialized as default.
        /// The white point is set to the D65 white point.
        /// </summary>
        public PDFLabColorSpace()
            : base(new PDFArray())
        {
            // The array layout is [/Lab dict]. The dictionary must be added before WhitePoint is
            // set, because the setter writes into element 1.
            RawLabColorSpace.Add(new PDFName("/Lab"));
            RawLabColorSpace.Add(new PDFDictionary());
            WhitePoint = new double[] { 0.9505, 1.0000, 1.0890 };
            this.type = PDFColorSpaceType.Lab;
        }
        #endregion

        #region RawLabColorSpace
        internal PDFArray RawLabColorSpace
        {
            get
            {
                return this.RawColorSpace as PDFArray;
            }
        }
        #endregion

        #region WhitePoint
        /// <summary>
        /// Gets or sets the array of three numbers [Xw Yw Zw] specifying the tristimulus value,
        /// in the CIE 1931 XYZ space, of the diffuse white point; typically the values Xw and Zw
        /// shall equal the corresponding values of the D65 white point (0.9505 and 1.0890)
        /// while Yw shall be 1.0 
        /// </summary>
        public double[] WhitePoint
        {
            // Returns null when /WhitePoint is absent. ToRgb indexes the result directly, so a Lab
            // space used for conversion needs a three-value /WhitePoint.
            get
            {
                double[] result = null;
                
                PDFDictionary LabParams = RawLabColorSpace.GetDictionary(1);
                PDFArray WhitParam = LabParams.GetArray("/WhitePoint", null);
                if (WhitParam != null)
                {
                    result = WhitParam.ToDoubleArray();
                }
                return result;
            }
            set
            {
                // Null is rejected here, whereas BlackPoint and Range treat null as removing the
                // entry.
                if (value == null)
                {
                    throw new ArgumentNullException("WhitePoint",
                        "WhitePoint cannot be null.");
                }
                if (value.Length != 3)
                {
                    throw new ArgumentOutOfRangeException("WhitePoint",
                        "WhitePoint array must have 3 elements.");
                }
                PDFDictionary LabParams = RawLabColorSpace.GetDictionary(1);
                LabParams.SetArray("/WhitePoint", new PDFArray(value));
            }
        }
        #endregion

        #region BlackPoint
        /// <summary>
        /// Gets or sets the array of three numbers [Xb Yb Zb] specifying the tristimulus value,
        /// in the CIE 1931 XYZ space, of the black point
        /// </summary>
        public double[] BlackPoint
        {
            get
            {
                double[] result = null;

                PDFDictionary LabParams = RawLabColorSpace.GetDictionary(1);
                PDFArray BlackParam = LabParams.GetArray("/BlackPoint", null);
                if (BlackParam != null)
                {
                    result = BlackParam.ToDoubleArray();
                }
                return result;
            }
            set
            {
                // Null removes /BlackPoint from the dictionary; any other value must have exactly
                // three elements.
                if (value != null && value.Length != 3)
                {
                    throw new ArgumentOutOfRangeException("BlackPoint",
                        "BlackPoint array must have 3 elements.");
                }
                PDFDictionary LabParams = RawLabColorSpace.GetDictionary(1);
                if (value != null)
                {
                    LabParams.SetArray("/BlackPoint", new PDFArray(value));
                }
                else
                {
                    LabParams.Remove("/BlackPoint");
                }
            }
        }
        #endregion

        #region Range
        /// <summary>
        /// Gets or sets the array of four numbers [amin amax bmin bmax] specifying the range,
        /// that color components a* and b* shall be clipped to, where the components amin,
        /// amax and bmin and bmax specify the minimum and maximum values, respectively,
        /// that the a* and b* components may have 
        /// </summary>
        public double[] Range
        {
            get
            {
                double[] result = null;
                PDFDictionary labParams=RawLabColorSpace.GetDictionary(1);
                PDFArray rangeParam = labParams.GetArray("/Range", null);
                if (rangeParam != null)
                {
                    result = rangeParam.ToDoubleArray();
                }
                return result;
            }
            set
            {
                // Null removes /Range, and ToRgb then falls back to -100..100 for both a* and b*.
                // Any other value must be [amin amax bmin bmax].
                if (value != null && value.Length != 4)
                {
                    throw new ArgumentOutOfRangeException("Range",
                        "range array must have 4 elements.");
                }
                PDFDictionary LabParams = RawLabColorSpace.GetDictionary(1);
                if (value != null)
                {
                    LabParams.SetArray("/Range", new PDFArray(value));
                }
                else
                {
                    LabParams.Remove("/Range");
                }
            }
        }
        #endregion

        #region ToRgb
        /// <summary>
        /// Converts the provided color components from this colorspace to RGB color components
        /// </summary>
        /// <param name="colorComponents">The color components to convert. This array
        /// must contain the three values L*, a* and b*.</param>
        /// <returns>PDFRgbColor object</returns>
        internal override PDFRgbColor GetColor(double[] colorComponents)
        {
            // A null array or one whose length is not 3 yields black (0, 0, 0).
            PDFRgbColor color = new PDFRgbColor(0, 0, 0);

            if (colorComponents != null && colorComponents.Length == 3)
            {
                componentRange = Range;
                if (componentRange == null)
                {
                    componentRange = new double[] { -100.0, 100.0, -100.0, 100.0 };
                }

                // Clamping writes into the caller's array, so a* and b* stay clipped after the
                // call returns.
                if (colorComponents[1] < componentRange[0])
                {
                    colorComponents[1] = componentRange[0];
                }
                if (colorComponents[1] > componentRange[1])
                {
                    colorComponents[1] = componentRange[1];
                }
                if (colorComponents[2] < componentRange[2])
                {
                    colorComponents[2] = componentRange[2];
                }
                if (colorComponents[2] > componentRange[3])
                {
                    colorComponents[2] = componentRange[3];
                }

                // Inverse of the CIE L*a*b* function: the cube is used above 6/29 and the linear
                // segment below it. Example: L*=50, a*=b*=0 gives aux = 66/116 ≈ 0.569, so Yy ≈
                // 0.184 * wp[1].
                double delta = (6.0 / 29.0);
                double aux = (colorComponents[0] + 16.0) / 116.0;
                double x = aux + colorComponents[1] / 500.0;
                double z = aux - colorComponents[2] / 200.0;

                double[] wp = WhitePoint;

                // Each tristimulus value is kept within [0, white point component].
                double Xx = (x > delta) ? wp[0] * (x * x * x) : (x - 16.0 / 116.0) * 3.0 * (delta * delta) * wp[0];
                if (Xx < 0)
                    Xx = 0;
                else if (Xx > wp[0])
                    Xx = wp[0];

                double Yy = (aux > delta) ? wp[1] * (aux * aux * aux) : (aux - 16.0 / 116.0) * 3.0 * (delta * delta) * wp[1];
                // L* = 100 makes aux exactly 1, which pins Y to the white point.
                if (aux == 1)
                    Yy = wp[1];
                if (Yy < 0)
                    Yy = 0;
                else if (Yy > wp[1])
                    Yy = wp[1];

                double Zz = (z > delta) ? wp[2] * (z * z * z) : (z - 16.0 / 116.0) * 3.0 * (delta * delta) * wp[2];
                if (Zz < 0)
                    Zz = 0;
                else if (Zz > wp[2])
                    Zz = wp[2];

                double[] rgbValues = new double[3];

                // XYZ to linear sRGB matrix. With the D65 white point, the L*=50 example gives
                // about 0.184 for all three channels.
                rgbValues[0] = Xx * 3.240479 - Yy * 1.537150 - Zz * 0.498535;
                rgbValues[1] = -Xx * 0.969256 + Yy * 1.875992 + Zz * 0.041556;
                rgbValues[2] = Xx * 0.055648 - Yy * 0.204043 + Zz * 1.057311;
                for (int i = 0; i < 3; i++)
                {
                    // The sRGB transfer curve is linear below 0.0031308 and a 1/2.4 power above
                    // it. Negative values take the linear branch, so Math.Pow never gets a
                    // negative base. The result is then clamped to [0, 1].
                    rgbValues[i] = rgbValues[i] <= 0.00313080
                                        ? 12.92*rgbValues[i]
                                        : 1.055*Math.Pow(rgbValues[i], (1/2.4))-0.055;
                    rgbValues[i] = rgbValues[i] > 1 ? 1 : rgbValues[i] < 0 ? 0 : rgbValues[i];
                }


                // Adding 0.5 before the byte cast rounds to nearest. In the L*=50 example 0.466
                // becomes 119, giving (119, 119, 119).
                color = new PDFRgbColor((byte)(255.0 * rgbValues[0] + 0.5), // rounding
                                            (byte)(255.0 * rgbValues[1] + 0.5), // rounding
                                            (byte)(255.0 * rgbValues[2] + 0.5) // rounding
                    );
            }

            return color;
        }
        #endregion
    }
}
