using System.Drawing;

namespace EvreRex.LineChart
{
    /// <summary>
    /// Defaults of a new axis: its location, its colour and its grid colour.
    /// </summary>
    internal static class AxisAppearanceDefaults
    {
        internal static readonly Point Location = Point.Empty;
        internal static readonly Color Color = Color.Black;
        internal static readonly Color GridColor = Color.LightGray;
    }
}
