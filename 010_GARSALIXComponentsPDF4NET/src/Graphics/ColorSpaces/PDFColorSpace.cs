/*
 * Base type for colour spaces: it keeps the raw PDF object a colour space was built from, a name
 * used to refer to it, and a type that subclasses change from Unknown. GetColorSpace is the
 * factory that picks a subclass from a raw name or array. Reference gives the object that another
 * colour space array uses to point at this one. The byte form of GetColor scales each component to
 * 0..1 and defers to the double form, which subclasses override to produce an RGB colour.
 */
using System;

using GARSALIX.Components.PDF4NET;
using GARSALIX.Components.PDF4NET.Cos;

namespace GARSALIX.Components.PDF4NET.Graphics.ColorSpaces
{
	/// <summary>
	/// Represents a physical device or color specification method.
	/// </summary>
	public class PDFColorSpace
	{
        /// <summary>
        /// The PDF object this colour space reads and writes; subclasses cast it, for example to an
        /// array.
        /// </summary>
        private PDFObject rawColorSpace = null;
        
        protected string name;
        
        protected PDFColorSpaceType type;

        #region Constructors and Initialization
        /// <summary>
        /// Every instance gets a fresh name of "/CS_" followed by 32 uppercase hexadecimal digits,
        /// so two spaces built from the same raw object differ by name unless Name is replaced.
        /// </summary>
        internal PDFColorSpace(PDFObject rawColorSpace)
	    {
            this.rawColorSpace = rawColorSpace;
            // Stays Unknown unless a subclass constructor assigns its own type after this base
            // constructor runs.
            this.type = PDFColorSpaceType.Unknown;
            //Generate Unique enough name
            this.name = "/CS_" + Guid.NewGuid().ToString("N").ToUpper();
	    }
	    #endregion

        #region Properties

        internal PDFObject RawColorSpace
        {
	      get
	      {
		      return this.rawColorSpace;
	      }
            set
            {
                this.rawColorSpace = value;
            }
        }

        internal virtual string Name
        {
            get
            {
                return name;
            }
            set
            {
                name = value;
            }
        }

        /// <summary>
        /// Gets the type of the ColorSpace object.
        /// </summary>
        public PDFColorSpaceType Type
        {
            get
            {
                return this.type;
            }
        }

        #endregion

        #region Methods

        internal PDFRgbColor GetColor(byte[] components)
        {
            // Each byte becomes a fraction of 255: 0 maps to 0.0, 128 to about 0.502 and 255 to
            // 1.0.
            double[] doubleComponents = new double[components.Length];
            for (int i = 0; i < doubleComponents.Length; i++)
            {
                doubleComponents[i] = ((double)components[i]) / 255.0;
            }

            return GetColor(doubleComponents);
        }

        internal virtual PDFRgbColor GetColor(double[] components)
        {
            // The base type converts nothing and returns null, so a colour space whose family the
            // factory did not recognise yields no colour.
            return null;
        }

        /// <summary>
        /// A name gives a device space and an array is chosen by its first name; anything else,
        /// including an empty array, returns null.
        /// </summary>
        /// <summary>
        /// How another colour space array names this one: a device space by its name, any
        /// other by its array.
        /// </summary>
        internal static PDFObject Reference(PDFColorSpace colorSpace)
        {
            if (colorSpace.Type == PDFColorSpaceType.DeviceRGB || colorSpace.Type == PDFColorSpaceType.DeviceCMYK || colorSpace.Type == PDFColorSpaceType.DeviceGray)
                return new PDFName(colorSpace.Name);
            return colorSpace.RawColorSpace;
        }

        internal static PDFColorSpace GetColorSpace(PDFObject rawColorSpace)
        {
            PDFColorSpace colorSpace = null;

            // A bare name always gives a device colour space, whatever the name is.
            if (rawColorSpace is PDFName)
            {
                colorSpace = new PDFDeviceColorSpace(rawColorSpace as PDFName);
            }
            else if (rawColorSpace is PDFArray)
            {
                PDFArray rawArray = rawColorSpace as PDFArray;

                if (rawArray.Length > 0)
                {
                    string arrayType = rawArray.GetString(0);

                    switch (arrayType)
                    {
                        case "/ICCBased":
                            colorSpace = new PDFICCColorSpace(rawArray);
                            break;
                        case "/Indexed":
                            colorSpace = new PDFIndexedColorSpace(rawArray);
                            break;
                        case "/Separation":
                            colorSpace = new PDFSeparationColorSpace(rawArray);
                            break;
                        case "/Lab":
                            colorSpace = new PDFLabColorSpace(rawArray);
                            break;
                        case "/CalGray":
                            colorSpace = new PDFCalGrayColorSpace(rawArray);
                            break;
                        case "/CalRGB":
                            colorSpace = new PDFCalRgbColorSpace(rawArray);
                            break;
                        case "/DeviceN":
                            colorSpace = new PDFDeviceNColorSpace(rawArray);
                            break;
                        case "/DeviceRGB":
                        case "/DeviceCMYK":
                        case "/DeviceGray":
                            // A device family written as an array is reduced to its name at index
                            // 0.
                            colorSpace = new PDFDeviceColorSpace(rawArray[0] as PDFName);
                            break;
                        default:
                            // An unrecognised family still yields a generic PDFColorSpace of type
                            // Unknown rather than null.
                            colorSpace = new PDFColorSpace(rawArray);
                            break;
                    }
                }
            }

            return colorSpace;
        }

        #endregion
	}
}
