namespace EvreRex.RoundTextBox
{
    /// <summary>
    /// Members are numbered 0 to 2 by position; keep order.
    /// </summary>
    public enum TextAlignment
    {
        Left,
        Center,
        Right,
        /// <summary>
        /// Another name for Center: the text is always centred vertically.
        /// </summary>
        MiddleCenter = Center
    }
}
