namespace EvreRex.ToolBar
{
    /// <summary>
    /// Layout borders.
    /// </summary>
    public enum Border
    {
        /// <summary>
        /// The border at the top.
        /// </summary>
        Top,
        /// <summary>
        /// The border at the left.
        /// </summary>
        Left,
        /// <summary>
        /// The border at the bottom.
        /// </summary>
        Bottom,
        /// <summary>
        /// The border at the right.
        /// </summary>
        Right
    }

    /// <summary>
    /// Fill direction.
    /// </summary>
    public enum FillDirection
    {
        /// <summary>
        /// Fill direction from left to right.
        /// </summary>
        LeftToRight,
        /// <summary>
        /// Fill direction from top to bottom.
        /// </summary>
        TopToBottom
    }
}
