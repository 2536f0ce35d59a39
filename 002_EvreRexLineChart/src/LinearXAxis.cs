/*
 * Base for x axes with linearly placed ticks. It adds abstract stored minimum and maximum values
 * and a tick pass that keeps major ticks on the axis and fills in minor tick positions between
 * them.
 */
namespace EvreRex.LineChart
{
    using EvreRex.Common;
    using System;
    using System.Collections.Generic;

    public abstract class LinearXAxis : XAxis
    {
        public LinearXAxis()
        {
        }

        internal LinearXAxis(ChartBase chart)
            : base(chart)
        {
        }

        internal LinearXAxis(int x, int y, int length, ChartBase chart)
            : base(x, y, length, chart)
        {
        }

        /// <summary>
        /// Gets or sets the stored minimum of the axis, kept apart from the displayed range.
        /// </summary>
        internal abstract object PropertyMinValue { get; set; }

        /// <summary>
        /// Gets or sets the stored maximum of the axis, kept apart from the displayed range.
        /// </summary>
        internal abstract object PropertyMaxValue { get; set; }

        /// <summary>
        /// Keeps only the major ticks inside [axisStart, axisEnd] and places MinorTickCount
        /// positions between each consecutive pair, spaced by a step that is rounded once before
        /// use. Example: majors at 100 and 150 with 2 minor ticks give step round(50/3) = 17, so
        /// minors land at 117 and 134. Minor ticks come from every pair, even pairs whose major
        /// ticks fall off the axis. With no major ticks, neither list is replaced.
        /// </summary>
        internal override void RecalculateTicks(bool recalculate)
        {
            if (recalculate)
            {
                this.CalculateMajorTicks();
            }
            List<AxisTick> ticks = this.GetOriginalMajorTickMarks();
            var subsetList = new List<AxisTick>(ticks.Capacity);
            int count = ticks.Count;
            int minorTickCount = base.MinorTickCount;
            if (count >= 1)
            {
                int axisStart = this.GetLocation().X;
                int axisEnd = axisStart + this.GetLength();
                List<int> minorTicks = new List<int>((count - 1) * minorTickCount);
                int index = 0;
                int xValue;
                while (index < (count - 1))
                {
                    xValue = ticks[index].GetPosition();
                    double step = Math.Round((double) (ticks[index + 1].GetPosition() - xValue) / ((double) (minorTickCount + 1)));
                    for (int i=1; i <= minorTickCount; i++)
                    {
                        int position = xValue + (int) (Math.Round((double)(i *  step)));
                        if ((position >= axisStart) && (position <= axisEnd))
                        {
                            minorTicks.Add(position);
                        }
                    }
                    if ((xValue >= axisStart) && (xValue <= axisEnd))
                    {
                        subsetList.Add(ticks[index]);
                    }
                    index++;
                }
                // The loop stops before the last tick, which has no following pair, so that tick
                // is range-checked on its own.
                xValue = ticks[index].GetPosition();
                if ((xValue <= axisEnd) && (xValue >= axisStart))
                {
                    subsetList.Add(ticks[index]);
                }
                this.SetOriginalMajorTickMarks(subsetList);
                // Stores the minor tick pixel positions collected above.
                this.SetMajorTickCountList(minorTicks);
            }
        }
    }
}
