using GARSALIX.Components.PDF4NET.Cos;
using GARSALIX.Components.PDF4NET.Graphics.ColorSpaces;

namespace GARSALIX.Components.PDF4NET.Graphics
{
    /// <summary>
    /// Represents a color value within a PDF graphic context using a device colorspace.
    /// </summary>
    public class PDFDeviceColor : PDFColor
    {
        #region PDFDeviceColor()
        /// <summary>
        /// Constructor to initialize a PDFDeviceColor using the provided parameters.
        /// </summary>
        /// <param name="deviceColorSpace">PDFDeviceColorSpace object to be used by this object</param>
        internal PDFDeviceColor(PDFDeviceColorSpace deviceColorSpace)
            : base(deviceColorSpace)
        {
        }
        #endregion

        #region FromColorComponents
        /// <summary>
        /// The subclass is chosen by component count: 1 gives gray, 3 gives RGB and 4 gives CMYK. A
        /// null array or any other count returns null.
        /// </summary>
        internal static PDFDeviceColor FromColorComponents(PDFArray colorArray)
        {
            PDFDeviceColor result = null;
            if (colorArray != null)
            {
                double[] colorComponents = colorArray.ToDoubleArray();
                if (colorComponents.Length == 1)
                {
                    result = new PDFGrayColor(colorComponents[0]);
                }
                else if (colorComponents.Length == 3)
                {
                    // RGB components are scaled to bytes with rounding, so 0.5 becomes 128.
                    result = new PDFRgbColor((byte)(255.0 * colorComponents[0] + 0.5), // rounding
                        (byte)(255.0 * colorComponents[1] + 0.5), // rounding
                        (byte)(255.0 * colorComponents[2] + 0.5) // rounding
                        );
                }
                else if (colorComponents.Length == 4)
                {
                    result = new PDFCmykColor(colorComponents[0], colorComponents[1],
                        colorComponents[2], colorComponents[3]);

                }
            }
            return result;
        }
        #endregion
    }
}
