namespace GARSALIX.Components.PDF4NET.Graphics.ColorSpaces
{
    #region Using Directives


    #endregion	
    
    /// <summary>
    /// Members are grouped into device, CIE-based and special color spaces, in that order.
    /// </summary>
    public enum PDFColorSpaceType
    {
        /// <summary>
        /// Unknown color space.
        /// </summary>
        Unknown,

        // **********************************************************
        // * Device color spaces

        /// <summary>
        /// Device RGB
        /// </summary>
        DeviceRGB,

        /// <summary>
        /// Device CMYK
        /// </summary>
        DeviceCMYK,

        /// <summary>
        /// Device grayscale
        /// </summary>
        DeviceGray,

        // **********************************************************
        // * CIE based color spaces

        /// <summary>
        /// CIE-based calibrated grayscale
        /// </summary>
        CalGray,

        /// <summary>
        /// CIE-based calibrated RGB
        /// </summary>
        CalRGB,

        /// <summary>
        /// CIE-based L*a*b* 
        /// </summary>
        Lab,

        // **********************************************************
        // * Special color spaces

        /// <summary>
        /// ICC profile-based color space
        /// </summary>
        ICCBased,

        /// <summary>
        /// Indexed
        /// </summary>
        Indexed,

        /// <summary>
        /// Separation
        /// </summary>
        Separation,

        /// <summary>
        /// DeviceN
        /// </summary>
        DeviceN,

        /// <summary>
        /// Pattern
        /// </summary>
        Pattern
    }
}
