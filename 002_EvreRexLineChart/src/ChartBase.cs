using System.Windows.Forms;

namespace EvreRex.LineChart
{
    /// <summary>
    /// Base of the chart controls that own axes, data series, limit lines and regions.
    /// </summary>
    public abstract class ChartBase : UserControl
    {
        /// <summary>
        /// Recomputes which data items of each series lie in the visible X range.
        /// </summary>
        internal abstract void UpdateVisibleItemsCache();
    }
}
