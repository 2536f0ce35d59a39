namespace EvreRex.LineChart
{
    /// <summary>
    /// A point with a long X value (for <see cref="LinearXAxisLong"/>) and a float Y value.
    /// </summary>
    public class DataItemLongFloat : DataItem
    {
        /// <summary>
        /// Initializes a new point.
        /// </summary>
        public DataItemLongFloat(long x, float y)
            : base(x, y)
        {
        }
    }
}
