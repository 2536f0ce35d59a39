using System.Drawing;

namespace EvreRex.LineChart
{
    /// <summary>
    /// Default colours of limit lines and regions.
    /// </summary>
    internal static class ChartDefaults
    {
        /// <summary>
        /// Default colour of a limit line.
        /// </summary>
        public static readonly Color DefaultColor = Color.Red;

        /// <summary>
        /// Default fill colour of a region.
        /// </summary>
        public static readonly Color DEFAULT_BACK_COLOR = Color.LightYellow;

        /// <summary>
        /// Default text colour of a region.
        /// </summary>
        public static readonly Color DEFAULT_FORE_COLOR = Color.Black;
    }
}
