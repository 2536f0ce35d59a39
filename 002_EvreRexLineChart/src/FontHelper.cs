using System.Drawing;

namespace EvreRex.Common.PlatformHelper
{
    /// <summary>
    /// Font helper of the Windows CE path, where axis labels are turned by a rotated font.
    /// </summary>
    internal static class FontHelper
    {
        /// <summary>
        /// Builds the label font with the given escapement in degrees, through a LOGFONT.
        /// </summary>
        internal static Font CreateRotatedFont(string name, float size, int angle = 90)
        {
            using (Font font = new Font(name, size, FontStyle.Regular))
            {
                LOGFONT logFont = new LOGFONT();
                font.ToLogFont(logFont);
                logFont.lfEscapement = angle * 10;
                logFont.lfOrientation = angle * 10;
                return Font.FromLogFont(logFont);
            }
        }

        [System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Sequential, CharSet = System.Runtime.InteropServices.CharSet.Auto)]
        private class LOGFONT
        {
            public int lfHeight, lfWidth, lfEscapement, lfOrientation, lfWeight;
            public byte lfItalic, lfUnderline, lfStrikeOut, lfCharSet, lfOutPrecision, lfClipPrecision, lfQuality, lfPitchAndFamily;
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst = 32)]
            public string lfFaceName;
        }
    }
}
