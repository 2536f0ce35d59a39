namespace EvreRex.LineChart
{
    /// <summary>
    /// How the consecutive points in a series should be connected to each other
    /// </summary>
    public enum InterpolationMode
    {
        /// <summary>
        /// Ways of joining the points of a series.
        /// </summary>
        Straight = 0,
        Angled = 1,
        AngledInverse = 2,
        Point = 3
    }
}
