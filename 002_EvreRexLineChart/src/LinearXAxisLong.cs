using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Threading;

namespace EvreRex.LineChart
{
    /// <summary>
    /// Represents a long (whole number) x-axis with linear scaling.
    /// </summary>
    public class LinearXAxisLong : LinearXAxis
    {
        private long m_nDispMinValue;
        private long m_nDispMaxValue = 100;
        private long m_nMajorTickInterval = 10;
        private long m_nViewPortStart = long.MinValue;
        private long m_nViewPortEnd = long.MaxValue;

        public LinearXAxisLong()
        {
        }

        internal LinearXAxisLong(ChartBase ctrl)
            : base(ctrl)
        {
        }

        internal LinearXAxisLong(int x, int y, int length, ChartBase ctrl)
            : base(x, y, length, ctrl)
        {
        }

        /// <summary>
        /// Gets or sets the lowest value shown. Any number is accepted and rounded to a long; a
        /// value not below MaxValue is ignored.
        /// </summary>
        public override object MinValue
        {
            get { return m_nDispMinValue; }
            set
            {
                if (m_DrawingExclusiveLock != null)
                    Monitor.Enter(m_DrawingExclusiveLock);
                try
                {
                    SetDispMinValue(Convert.ToInt64(value));
                }
                finally
                {
                    if (m_DrawingExclusiveLock != null)
                        Monitor.Exit(m_DrawingExclusiveLock);
                }
            }
        }

        /// <summary>
        /// Gets or sets the highest value shown. Any number is accepted and rounded to a long; a
        /// value not above MinValue is ignored.
        /// </summary>
        public override object MaxValue
        {
            get { return m_nDispMaxValue; }
            set
            {
                if (m_DrawingExclusiveLock != null)
                    Monitor.Enter(m_DrawingExclusiveLock);
                try
                {
                    SetDispMaxValue(Convert.ToInt64(value));
                }
                finally
                {
                    if (m_DrawingExclusiveLock != null)
                        Monitor.Exit(m_DrawingExclusiveLock);
                }
            }
        }

        /// <summary>
        /// Gets or sets the distance between major ticks; zero or less is ignored.
        /// </summary>
        public virtual long MajorTickInterval
        {
            get { return m_nMajorTickInterval; }
            set
            {
                if (value <= 0 || m_nMajorTickInterval == value)
                    return;
                if (m_DrawingExclusiveLock != null)
                    Monitor.Enter(m_DrawingExclusiveLock);
                try
                {
                    m_nMajorTickInterval = value;
                    RecalculateTicks(AutoMajorTickIntervals);
                    OnPropertyChanged(new PropertyChangedEventArgs("MajorTickInterval"));
                }
                finally
                {
                    if (m_DrawingExclusiveLock != null)
                        Monitor.Exit(m_DrawingExclusiveLock);
                }
            }
        }

        /// <summary>
        /// Gets or sets the lowest value scrolling may reach; it can't be bigger than MinValue.
        /// </summary>
        public long ViewPortStart
        {
            get { return m_nViewPortStart; }
            set { m_nViewPortStart = Math.Min(value, m_nDispMinValue); }
        }

        /// <summary>
        /// Gets or sets the highest value scrolling may reach; it can't be smaller than MaxValue.
        /// </summary>
        public long ViewPortEnd
        {
            get { return m_nViewPortEnd; }
            set { m_nViewPortEnd = Math.Max(value, m_nDispMaxValue); }
        }

        internal override object PropertyMinValue
        {
            get { return MinValue; }
            set { MinValue = value; }
        }

        internal override object PropertyMaxValue
        {
            get { return MaxValue; }
            set { MaxValue = value; }
        }

        private void SetDispMinValue(long value)
        {
            if (value != m_nDispMinValue && value < m_nDispMaxValue)
            {
                m_nDispMinValue = value;
                OnPropertyChanged(new PropertyChangedEventArgs("MinValue"));
                RecalculateTicks(AutoMajorTickIntervals);
            }
        }

        private void SetDispMaxValue(long value)
        {
            if (value != m_nDispMaxValue && value > m_nDispMinValue)
            {
                m_nDispMaxValue = value;
                OnPropertyChanged(new PropertyChangedEventArgs("MaxValue"));
                RecalculateTicks(AutoMajorTickIntervals);
            }
        }

        public override bool SelectRegion(string sName)
        {
            Region region = Regions[sName];
            if (region == null)
                return false;
            // Keeps the current width and centres it on the region.
            long half = (m_nDispMaxValue - m_nDispMinValue) / 2;
            long middle = (Convert.ToInt64(region.StartValue) + Convert.ToInt64(region.EndValue)) / 2;
            SetRange(middle - half, middle + half);
            return true;
        }

        public override string ToString()
        {
            return "Long Axis";
        }

        internal override object GetMinimum(object value1, object value2)
        {
            return Math.Min(Convert.ToInt64(value1), Convert.ToInt64(value2));
        }

        internal override object GetMaximum(object value1, object value2)
        {
            return Math.Max(Convert.ToInt64(value1), Convert.ToInt64(value2));
        }

        internal override object AddValues(object value1, object value2)
        {
            return Convert.ToInt64(value1) + Convert.ToInt64(value2);
        }

        internal override object SubtractValues(object value1, object value2)
        {
            return Convert.ToInt64(value1) - Convert.ToInt64(value2);
        }

        internal override object PositionToValue(int iX)
        {
            // Linear interpolation over the displayed span, the inverse of ValueToPosition.
            return m_nDispMinValue + (long)Math.Round((m_nDispMaxValue - m_nDispMinValue) *
                ((double)(iX - GetLocation().X) / GetLength()));
        }

        internal override string GetLabelText(int iX)
        {
            return FormatValue(PositionToValue(iX));
        }

        internal override string FormatValue(object value)
        {
            if (value == null)
                return string.Empty;
            return Convert.ToInt64(value).ToString(StringFormat);
        }

        internal override int ValueToPosition(object value)
        {
            // A null value has no position; values outside the range map outside the axis.
            if (value == null)
                return int.MinValue;
            return GetLocation().X + (int)Math.Round((Convert.ToDouble(value) - m_nDispMinValue) /
                (m_nDispMaxValue - m_nDispMinValue) * GetLength());
        }

        internal override void GetDataItemBounds(DataItemCollection di, out int iFirstItem, out int iLastItem)
        {
            int count = di.Count;
            iFirstItem = iLastItem = -1;
            if (count <= 0)
                return;
            int idx = 0;
            for (; idx < count && Convert.ToDouble(di[idx].X) < m_nDispMinValue; idx++) ;
            // One item on each side of the visible range is included, so the segments crossing the
            // edges are drawn.
            iFirstItem = Math.Max(0, idx - 1);
            for (; idx < count && Convert.ToDouble(di[idx].X) <= m_nDispMaxValue; idx++) ;
            iLastItem = Math.Min(idx, count - 1);
        }

        internal override void CalculateMajorTicks()
        {
            long interval = m_nMajorTickInterval;
            long first = (long)Math.Floor((double)m_nDispMinValue / interval) * interval;
            long last = (long)Math.Ceiling((double)m_nDispMaxValue / interval) * interval;
            // More ticks than pixels along the axis draws no ticks at all.
            if ((last - first) / interval > GetLength())
            {
                GetOriginalMajorTickMarks().Clear();
                return;
            }
            List<AxisTick> ticks = new List<AxisTick>();
            for (long value = first; value <= last; value += interval)
                ticks.Add(new AxisTick(ValueToPosition(value), value));
            SetOriginalMajorTickMarks(ticks);
        }

        internal override void ScaleAxis(int iDelta)
        {
            if (iDelta == 0)
                return;
            // Pans by iDelta pixels, keeping the width and staying inside the view port.
            long span = m_nDispMaxValue - m_nDispMinValue;
            long newMin = (long)PositionToValue(GetLocation().X + iDelta);
            if (newMin < m_nViewPortStart)
                newMin = m_nViewPortStart;
            if (newMin > m_nViewPortEnd - span)
                newMin = m_nViewPortEnd - span;
            SetRange(newMin, newMin + span);
        }

        internal override void SetRange(object min, object max)
        {
            long lMin = Convert.ToInt64(min);
            long lMax = Convert.ToInt64(max);
            if (lMin == lMax)
                return;
            // Each setter rejects a value crossing the other bound, so the order depends on the
            // direction of the move; a range ending at the current minimum moves the minimum first.
            if (lMax <= m_nDispMinValue)
            {
                SetDispMinValue(lMin);
                SetDispMaxValue(lMax);
            }
            else
            {
                SetDispMaxValue(lMax);
                SetDispMinValue(lMin);
            }
        }

        internal override void ResetRange()
        {
            SetRange(0L, 100L);
        }
    }
}
