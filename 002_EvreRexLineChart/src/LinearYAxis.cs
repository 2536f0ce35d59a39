using System;
using System.Collections.Generic;

namespace EvreRex.LineChart
{
    /// <summary>
    ///  Abstract class that represents a line axis.
    /// </summary>
    public abstract class LinearYAxis : YAxis
    {
        /// <summary>
        /// Initializes a new instance of the Axis class.
        /// </summary>
        public LinearYAxis()
        {
        }


        internal LinearYAxis(ChartBase modelArea)
            : base(modelArea)
        {
        }

        internal LinearYAxis(int min, int max, int totalWidth, ChartBase graphics)
            : base(min, max, totalWidth, graphics)
        {
        }

        /// <summary>
        /// Gets the lowest value the view port may scroll to.
        /// </summary>
        internal abstract object GetMinViewPortValue();

        /// <summary>
        /// Sets the lowest value the view port may scroll to.
        /// </summary>
        internal abstract void SetMinViewPortValue(object value);

        /// <summary>
        /// Gets the highest value the view port may scroll to.
        /// </summary>
        internal abstract object GetMaxViewPortValue();

        /// <summary>
        /// Sets the highest value the view port may scroll to.
        /// </summary>
        internal abstract void SetMaxViewPortValue(object value);

        /// <summary>
        /// When overriden in a derived class, do auto layout for YAxis.
        /// </summary>
        /// <param name="autoMajorInterval">Indicate whether to auto layout major interval.</param>
        internal override void RecalculateTicks(bool autoMajorInterval)
        {
            // Ticks are regenerated first, so the filtering below always works on the fresh set
            // for the current interval.
            if (autoMajorInterval)
                CalculateMajorTicks();

            List<AxisTick> ticks = GetOriginalMajorTickMarks();
            List<AxisTick> validTicks = new List<AxisTick>(ticks.Capacity);

            int count = ticks.Count;
            int minorCount = this.MinorTickCount;
            if (count < 1)
                return;

            // Screen Y grows downward while values grow upward, so the visible band runs from top
            // down to top minus GetLength().
            int top = GetLocation().Y;
            int bottom = top - GetLength();

            // Sized for every minor tick between adjacent majors; ticks that fall outside the band
            // are dropped and leave spare capacity.
            List<int> minor = new List<int>((count - 1) * minorCount);   


            int index = 0;
            for (; index < count-1; index++)
            {
                int current = ticks[index].GetPosition();
                // Spacing is rounded to whole pixels. For majors at 100 and 40 with 2 minors,
                // (100-40)/3 gives 20, so minors land at 80 and 60.
                double interval = Math.Round((double)(current - ticks[index + 1].GetPosition()) / (minorCount + 1));

                for (int j = 1; j <= minorCount; j++)
                {
                    int minorTick = current - (int)Math.Round(j * interval);
                    if (minorTick <= top && minorTick >= bottom)
                        minor.Add(minorTick);
                }

                if (current <= top && current >= bottom)
                    validTicks.Add(ticks[index]);
            }

            // The loop stops one short so it can read ticks[index + 1]; the last major has no
            // minors after it and is checked here on its own.
            int lastValue = ticks[index].GetPosition();
            if (lastValue >= bottom && lastValue <= top)
                validTicks.Add(ticks[index]);

            SetOriginalMajorTickMarks(validTicks);
            SetMajorTickCountList(minor);
        }

    }
}
