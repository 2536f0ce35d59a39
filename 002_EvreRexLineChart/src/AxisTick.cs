namespace EvreRex.LineChart
{
    /// <summary>
    /// One major tick of an axis: its pixel position along the axis and the axis value it marks.
    /// </summary>
    public class AxisTick
    {
        private readonly int m_nPosition;
        private readonly object m_Value;

        /// <summary>
        /// Initializes a new tick at a pixel position for a value.
        /// </summary>
        public AxisTick(int position, object value)
        {
            m_nPosition = position;
            m_Value = value;
        }

        /// <summary>
        /// Gets the pixel position of the tick (X on a horizontal axis, Y on a vertical one).
        /// </summary>
        public int GetPosition()
        {
            return m_nPosition;
        }

        /// <summary>
        /// Gets the axis value the tick marks.
        /// </summary>
        public object GetValue()
        {
            return m_Value;
        }
    }
}
