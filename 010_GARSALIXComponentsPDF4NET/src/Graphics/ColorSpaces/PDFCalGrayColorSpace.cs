/*
 * Wraps a PDF CalGray colour space, an array holding the name /CalGray followed by a parameter
 * dictionary. WhitePoint, BlackPoint and Gamma are read from and written to that dictionary at
 * index 1. GetColor converts a single gray component to RGB in three steps: it goes through CIE
 * XYZ scaled by the white point, applies the XYZ-to-linear-sRGB matrix, then applies the sRGB
 * transfer curve.
 */
using System;

using GARSALIX.Components.PDF4NET.Cos;

namespace GARSALIX.Components.PDF4NET.Graphics.ColorSpaces
{
	/// <summary>
	/// Represents an CalGray ColorSpace.
	/// </summary>
	public class PDFCalGrayColorSpace : PDFColorSpace
	{
		#region Constructors and Initialization

        internal PDFCalGrayColorSpace(PDFArray rawColorSpace)
            : base(rawColorSpace)
		{
            // The parameter dictionary may be an indirect object; replacing it with its dictionary
            // puts it inline, so every property accessor can read index 1 as a dictionary.
            PDFCosObject cosObject = RawCalGrayColorSpace.GetItem(1) as PDFCosObject;

            if (cosObject != null)
            {
                RawCalGrayColorSpace[1] = cosObject.Dictionary;
            }

            this.type = PDFColorSpaceType.CalGray;
		}

        /// <summary>
        /// Initializes a new instance of the PDFCalGrayColorSpace class.
        /// </summary>
		public PDFCalGrayColorSpace() : base(new PDFArray())
		{
            // The name goes first and the dictionary second, because all the accessors read the
            // dictionary at index 1.
            RawCalGrayColorSpace.Add(new PDFName("/CalGray"));
            RawCalGrayColorSpace.Add(new PDFDictionary());
            // WhitePoint is set here because the new dictionary starts empty and GetColor reads
            // the white point.
            this.WhitePoint = new double[] { 0.9505, 1.000, 1.089 };
            this.Gamma = 1.0;
            this.type = PDFColorSpaceType.CalGray;
        }
		#endregion

        #region Properties

        internal PDFArray RawCalGrayColorSpace
        {
            get
            {
                // Null when the raw object is not a PDFArray.
                return RawColorSpace as PDFArray;
            }
        }

        public double[] WhitePoint
        {
            get
            {
                double[] whitePoint = null;
                
                PDFDictionary calGray = RawCalGrayColorSpace.GetDictionary(1);
                
                // Null when the dictionary has no /WhitePoint entry.
                PDFArray array = calGray.GetArray("/WhitePoint", null);

                if (array != null)
                {
                    whitePoint = array.ToDoubleArray();
                }

                return whitePoint;
            }

            set
            {
                if (value == null)
                {
                    throw new ArgumentNullException("WhitePoint", 
                        "WhitePoint cannot be null.");
                }
                // Exactly three values are accepted; null and any other length throw before the
                // dictionary is touched.
                if (value.Length != 3)
                {
                    throw new ArgumentOutOfRangeException("WhitePoint", 
                        "WhitePoint array must have 3 elements.");
                }

                PDFDictionary calGray = RawCalGrayColorSpace.GetDictionary(1);
                calGray.SetArray("/WhitePoint", new PDFArray(value));
            }
        }

        public double[] BlackPoint
        {
            get
            {
                double[] blackPoint = null;

                PDFDictionary calGray = RawCalGrayColorSpace.GetDictionary(1);
                PDFArray array = calGray.GetArray("/BlackPoint", null);

                if (array != null)
                {
                    blackPoint = array.ToDoubleArray();
                }

                return blackPoint;
            }

            set
            {
                // Null is allowed here and removes the entry, but a non-null array still needs
                // exactly three values.
                if ((value != null) && (value.Length != 3))
                {
                    throw new ArgumentOutOfRangeException("BlackPoint", 
                        "BlackPoint array must have 3 elements.");
                }

                PDFDictionary calGray = RawCalGrayColorSpace.GetDictionary(1);

                if (value != null)
                {
                    calGray.SetArray("/BlackPoint", new PDFArray(value));
                }
                else
                {
                    calGray.Remove("/BlackPoint");
                }
            }
        }

        public double Gamma
        {
            get
            {
                PDFDictionary calGray = RawCalGrayColorSpace.GetDictionary(1);
                // An absent /Gamma entry reads as 1.0.
                return calGray.GetNumber("/Gamma", 1.0);

            }

            set
            {
                PDFDictionary calGray = RawCalGrayColorSpace.GetDictionary(1);

                calGray.SetNumber("/Gamma", value);
            }
        }
        #endregion

        #region Methods

        internal override PDFRgbColor GetColor(double[] components)
        {
            PDFRgbColor rgb = new PDFRgbColor(0, 0, 0);
            
            // Anything other than exactly one component, including null, leaves the result black.
            if ((components != null) && (components.Length == 1))
            {
                double[] whitepoint = this.WhitePoint;

                double X = whitepoint[0] * components[0];
                double Y = whitepoint[1] * components[0];
                double Z = whitepoint[2] * components[0];
                
                double[] rgbComponents = new double[3];

                rgbComponents[0] = (X * 3.2410 - Y * 1.5374 - Z * 0.4986);
                rgbComponents[1] = (-X * 0.9692 + Y * 1.8760 + Z * 0.0416);
                rgbComponents[2] = (X * 0.0556 - Y * 0.2040 + Z * 1.0570);

                for (int i = 0; i < 3; i++)
                {
                    // Values at or below 0.0031308 take the linear segment and larger ones take
                    // the power curve; the result is then clamped to 0..1.
                    rgbComponents[i] = (rgbComponents[i] <= 0.0031308
                              ? 12.92 * rgbComponents[i]
                              : 1.055 * Math.Pow(rgbComponents[i], 1 / 2.4) - 0.055);

                    rgbComponents[i] = (rgbComponents[i] > 1 ? 1 : rgbComponents[i] < 0 ? 0 : rgbComponents[i]);
                }

                // Adding 0.5 rounds to the nearest byte. With the default white point, a gray of
                // 1.0 gives linear values of about 1.0002, 1.0001 and 0.9999 and ends as (255,
                // 255, 255), while a gray of 0 gives black.
                rgb = new PDFRgbColor(
                    (byte)(255.0 * rgbComponents[0] + 0.5),
                    (byte)(255.0 * rgbComponents[1] + 0.5),
                    (byte)(255.0 * rgbComponents[2] + 0.5));
            }

            return rgb;
        }
        #endregion
	}
}
