namespace EvreRex.LineChart
{
    /// <summary>
    /// One point of a <see cref="DataSeries"/>: an X value for the chart's X axis and a Y value for
    /// the series' Y axis.
    /// </summary>
    public class DataItem
    {
        private readonly object m_X;
        private readonly object m_Y;

        /// <summary>
        /// Initializes a new point; the values must suit the axes the series is drawn against.
        /// </summary>
        public DataItem(object x, object y)
        {
            m_X = x;
            m_Y = y;
        }

        /// <summary>
        /// Gets the X value.
        /// </summary>
        public object X
        {
            get { return m_X; }
        }

        /// <summary>
        /// Gets the Y value.
        /// </summary>
        public object Y
        {
            get { return m_Y; }
        }
    }
}
