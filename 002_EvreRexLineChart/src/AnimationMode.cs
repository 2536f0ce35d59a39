namespace EvreRex.LineChart
{
    /// <summary>
    /// Type of animation 
    /// Scope: Draw a line from x-axis min to x-axis max
    /// Strip: Move a window from x-axis min to x-axis max
    /// Sweep: Sweep a window from x-axis min to x-axis max
    /// </summary>
    public enum AnimationMode
    {
        /// <summary>
        /// Scope draws a line from the minimum X to the maximum X.
        /// </summary>
        Scope = 0,
        Strip = 1,
        Sweep = 2,
        None = 3
    }
}
