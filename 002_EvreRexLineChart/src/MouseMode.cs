namespace EvreRex.LineChart
{
    /// <summary>
    /// Type of mouse intreactions made with the chart
    /// </summary>
    public enum MouseMode
    {
        /// <summary>
        /// What a pointer drag or tap does on the chart.
        /// </summary>
        Scroll = 0,
        Zoom = 1,
        HighlightPrecise = 2,
        HighlightNearest = 3,
        HighlightSeries = 4,
        None = 5
    }
}
