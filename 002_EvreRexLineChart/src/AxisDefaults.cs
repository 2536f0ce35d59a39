using System;

namespace EvreRex.LineChart
{
    /// <summary>
    /// Default range, view port and reference time of a DateTime axis.
    /// </summary>
    internal static class AxisDefaults
    {
        /// <summary>
        /// Default start of the displayed range: one day, which fits the default one-hour tick interval.
        /// </summary>
        public static readonly DateTime DateTimeMinValue = new DateTime(2000, 1, 1);

        /// <summary>
        /// Default end of the displayed range.
        /// </summary>
        public static readonly DateTime DateTimeMaxValue = new DateTime(2000, 1, 2);

        /// <summary>
        /// Default lower scroll limit: no limit.
        /// </summary>
        public static readonly DateTime DateTimeViewPortStart = DateTime.MinValue;

        /// <summary>
        /// Default upper scroll limit: no limit.
        /// </summary>
        public static readonly DateTime DateTimeViewPortEnd = DateTime.MaxValue;

        /// <summary>
        /// Reference time for elapsed-time labels; this default means absolute dates are shown.
        /// </summary>
        public static readonly DateTime InitialDateTime = DateTime.MinValue;
    }
}
