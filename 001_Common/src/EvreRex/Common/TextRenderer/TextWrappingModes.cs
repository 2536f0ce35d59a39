namespace EvreRex.Common.TextRenderer
{
    /// <summary>
    /// Defines how to handle excessively long lines.
    /// </summary>
    public enum TextWrappingModes
    {
        /// <summary>
        /// Wraps long lines between whole words.
        /// </summary>
        Auto,
        /// <summary>
        /// Allow lines to overflow their width (horizontally).
        /// </summary>
        NoWrap,
        /// <summary>
        /// Shorten lines that are too long by removing characters and adding ellipses.
        /// </summary>
        Shorten,
        /// <summary>
        /// Wraps long lines, as Auto.
        /// </summary>
        Normal = Auto,
        /// <summary>
        /// Wraps long lines between whole words, as Auto.
        /// </summary>
        Word = Auto,
        /// <summary>
        /// Wraps long lines, splitting a word that is too long by characters, as Auto.
        /// </summary>
        CharWrap = Auto
    }
}
