using EvreRex.Common.Layout;

namespace EvreRex.LineChart
{
    /// <summary>
    /// Shared defaults of the legend and its text shapes.
    /// </summary>
    internal static class DefaultValue
    {
        /// <summary>
        /// Default font family of legend and label text.
        /// </summary>
        public static readonly string Font_FamilyName = "Tahoma";

        /// <summary>
        /// Default alignment of a label inside its cell.
        /// </summary>
        public static readonly Alignment LabelCellAlignmentStyle = Alignment.MiddleLeft;
    }
}
