namespace EvreRex.LineChart
{
    /// <summary>
    /// The direction of scroll mode. Can scroll in X direction or Y direction or both
    /// </summary>
    public enum ScrollDirection
    {
        /// <summary>
        /// Axes along which scroll mode moves the view.
        /// </summary>
        Both = 0,
        Horizontal = 1,
        Vertical = 2
    }
}
