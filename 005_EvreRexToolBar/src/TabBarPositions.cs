namespace EvreRex.ToolBar
{
    /// <summary>
    /// Defines the layout positions which actually are supported by the tab bar control.
    /// </summary>
    public enum TabBarPositions
    {
        /// <summary>
        /// Place the tab bar at the bottom.
        /// </summary>
        Bottom,
        /// <summary>
        /// Place the tab bar at the top.
        /// </summary>
        Top,
        /// <summary>
        /// Place the tab bar at the left.
        /// </summary>
        Left,
        /// <summary>
        /// Place the tab bar at the right.
        /// </summary>
        Right
    }
}
