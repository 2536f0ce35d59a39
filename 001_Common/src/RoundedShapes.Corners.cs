using System;

internal static partial class RoundedShapes
{
    /// <summary>
    /// The corners of a rectangle to round: one bit per corner, and the sides and the whole
    /// rectangle as their combinations.
    /// </summary>
    [Flags]
    public enum CornerFlags
    {
        None = 0,
        UpperLeft = 1,
        UpperRight = 2,
        BottomLeft = 4,
        BottomRight = 8,
        Upper = UpperLeft | UpperRight,
        Lower = BottomLeft | BottomRight,
        Left = UpperLeft | BottomLeft,
        Right = UpperRight | BottomRight,
        All = Upper | Lower
    }
}
