using System.Drawing;

namespace EvreRex.LineChart
{
    /// <summary>
    /// Defaults of a new axis: its location, its colour and its grid colour.
    /// </summary>
    internal static class m
    {
        internal static readonly Point bi = Point.Empty;
        internal static readonly Color bj = Color.Black;
        internal static readonly Color bk = Color.LightGray;
    }
}
