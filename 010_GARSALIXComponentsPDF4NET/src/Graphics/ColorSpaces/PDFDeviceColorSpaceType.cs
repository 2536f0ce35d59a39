/*
 * Names the three device color spaces, numbered from 1, so no member has the value zero.
 */
namespace GARSALIX.Components.PDF4NET.Graphics.ColorSpaces
{
    #region Using Directives


    #endregion	
    
    public enum PDFDeviceColorSpaceType
    {
        DeviceRGB = 1,

        DeviceCMYK = 2,

        DeviceGray = 3
    }
}
