using System;
using System.Drawing;

namespace EvreRex.Common.HardwareParameters
{
    public class ScaleFactor
    {
        public static SizeF ScaleDimensions = new SizeF(1, 1);

        public ScaleFactor()
        {
        }

        /// <summary>
        /// Detects the size of the screen and divides it across 96 pixels
        /// </summary>
        /// <param name="aCurrentAutoScaleDimensions">SizeF screen.AutoScaleDimensions</param>
        public static void DetectResolutionSize(SizeF aCurrentAutoScaleDimensions)
        {
            // Scaling only applies on Windows CE; any other platform is reset to 1:1.
            if (System.Environment.OSVersion.Platform != PlatformID.WinCE) { ScaleDimensions = new SizeF(1, 1); return; }
            // Scale is measured against 96 units per inch; for example 192x192 gives a factor of
            // 2x2.
            ScaleDimensions = new SizeF(aCurrentAutoScaleDimensions.Width / 96, aCurrentAutoScaleDimensions.Height / 96);
        }

    }
}
