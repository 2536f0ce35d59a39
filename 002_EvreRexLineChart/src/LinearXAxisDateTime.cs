/*
 * Implements a date-and-time chart x-axis that maps DateTime values to pixel positions linearly
 * between a displayed minimum and maximum. The displayed range lives in DispMinValue and
 * DispMaxValue. MinValue, MaxValue, SetRange, SelectRegion and ScaleAxis all change the range
 * through those two setters, and each setter refuses a value that would cross the other bound and
 * recalculates the major ticks after a change. PositionToValue and ValueToPosition are inverse
 * mappings over GetLocation().X and GetLength(), and tick building, label text and data-item
 * bounds are built on them. ViewPortStart and ViewPortEnd limit how far ScaleAxis can pan.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Threading;

namespace EvreRex.LineChart
{
    /// <summary>
    /// Represents a DateTime x-axis with linear scaling
    /// </summary>
    public class LinearXAxisDateTime : LinearXAxis
    {
        public LinearXAxisDateTime()
        {
            Init();
        }

        internal LinearXAxisDateTime(ChartBase ctrl)
            : base(ctrl)
        {
            Init();
        }

        internal LinearXAxisDateTime(int iSize, int iMajorTickSize, 
            int iMinorTickSize, ChartBase ctrl)
            : base(iSize, iMajorTickSize, iMinorTickSize, ctrl)
        {
            Init();
        }

        /// <summary>
        /// Runs from every constructor after the base constructor, so the label format and the
        /// viewport defaults are set whichever constructor is used.
        /// </summary>
        private void Init()
        {
            StringFormat = "MMM/yyyy";

            m_dViewPortEnd = AxisDefaults.DateTimeViewPortEnd;
            m_dViewPortStart = AxisDefaults.DateTimeViewPortStart;
        }

        //ViewPortStart
        private DateTime m_dViewPortStart;
        /// <summary>
        /// A start later than the current displayed minimum is replaced by that minimum, so at the
        /// moment it is set the viewport begins at or before the range. For example, with the
        /// minimum at day 10, setting day 12 stores day 10. No change notification is raised.
        /// </summary>
        public DateTime ViewPortStart
        {
            get { return m_dViewPortStart; }
            set
            {
                if (m_dViewPortStart != value)
                {
                    //Can't be bigger than MinValue
                    if (value > (DateTime)MinValue)
                    {
                        m_dViewPortStart = (DateTime)MinValue;
                        return;
                    }

                    m_dViewPortStart = value;
                }
            }
        }

        /// <summary>
        /// The ShouldSerializeX and ResetX pairs follow the ComponentModel naming convention, which
        /// designers use to decide whether to persist a property and how to restore its default.
        /// </summary>
        protected virtual bool ShouldSerializeViewPortStart()
        {
            return (ViewPortStart != AxisDefaults.DateTimeViewPortStart);
        }

        protected virtual void ResetViewPortStart()
        {
            ViewPortStart = AxisDefaults.DateTimeViewPortStart;
        }


        //ViewPortEnd
        private DateTime m_dViewPortEnd;
        /// <summary>
        /// Mirrors ViewPortStart: an end earlier than the current displayed maximum is replaced by
        /// that maximum, and no notification is raised.
        /// </summary>
        public DateTime ViewPortEnd
        {
            get { return m_dViewPortEnd; }
            set
            {
                if (m_dViewPortEnd != value)
                {
                    //Can't be smaller than MaxValue
                    if (value < (DateTime)MaxValue)
                    {
                        m_dViewPortEnd = (DateTime)MaxValue;
                        return;
                    }

                    m_dViewPortEnd = value;
                }
            }
        }

        protected virtual bool ShouldSerializeViewPortEnd()
        {
            return (ViewPortEnd != AxisDefaults.DateTimeViewPortEnd);
        }

        protected virtual void ResetViewPortEnd()
        {
            ViewPortEnd = AxisDefaults.DateTimeViewPortEnd;
        }


        //MinValue
        private DateTime m_dProperyMinValue;
        /// <summary>
        /// Reads and writes the displayed minimum, not m_dProperyMinValue. The DispMinValue setter
        /// silently drops a converted value that is not below the current maximum.
        /// </summary>
        public override object MinValue
        {
            get { return DispMinValue; }
            set 
            {
                // The lock is optional. When present, it serialises changes to the range against
                // drawing. The try/finally releases it even when Convert.ToDateTime throws.
                if (m_DrawingExclusiveLock != null)
                    Monitor.Enter(m_DrawingExclusiveLock);

                try
                {
                    DispMinValue = Convert.ToDateTime(value);
                }
                finally
                {
                    if (m_DrawingExclusiveLock != null)
                        Monitor.Exit(m_DrawingExclusiveLock);
                }
            }
        }

        protected virtual bool ShouldSerializeMinValue()
        {
            return (DispMinValue != AxisDefaults.DateTimeMinValue);
        }

        protected virtual void ResetMinValue()
        {
            DispMinValue = AxisDefaults.DateTimeMinValue;
        }

        //MaxValue
        private DateTime m_dProperyMaxValue;
        public override object MaxValue
        {
            get { return DispMaxValue; }
            set
            {
                if (m_DrawingExclusiveLock != null)
                    Monitor.Enter(m_DrawingExclusiveLock);
                
                try
                {
                    DispMaxValue = Convert.ToDateTime(value);
                }
                finally
                {
                    if (m_DrawingExclusiveLock != null)
                        Monitor.Exit(m_DrawingExclusiveLock);
                }
            }
        }

        protected virtual bool ShouldSerializeMaxValue()
        {
            return (DispMaxValue != AxisDefaults.DateTimeMaxValue);
        }

        protected virtual void ResetMaxValue()
        {
            DispMaxValue = AxisDefaults.DateTimeMaxValue;
        }

        //InitialDateTime
        private DateTime m_dInitialDateTime = AxisDefaults.InitialDateTime;
        /// <summary>
        /// While this equals AxisDefaults.InitialDateTime, labels use StringFormat. Any other value
        /// switches GetLabelText and FormatValue to elapsed time since this instant.
        /// </summary>
        public DateTime InitialDateTime
        {
            get { return m_dInitialDateTime; }
            set
            {
                if (m_dInitialDateTime != value)
                {
                    m_dInitialDateTime = value;
                    OnPropertyChanged(new PropertyChangedEventArgs("InitialDateTime"));
                }
            }
        }

        protected virtual bool ShouldSerializeInitialDateTime()
        {
            return (InitialDateTime != AxisDefaults.InitialDateTime);
        }

        protected virtual void ResetInitialDateTime()
        {
            InitialDateTime = AxisDefaults.InitialDateTime;
        }

        //MajorTickInterval
        private long m_nMajorTickInterval = 36000000000L;
        /// <summary>
        /// The default of 36000000000 ticks is one hour, since a tick is 100 nanoseconds. The
        /// getter rebuilds a TimeSpan from the stored tick count each time.
        /// </summary>
        public virtual TimeSpan MajorTickInterval
        {
            get { return new TimeSpan(m_nMajorTickInterval); }
            set
            {
                // Zero is ignored because CalculateMajorTicks divides by the interval. A negative
                // interval is accepted, and CalculateMajorTicks then uses the whole displayed span
                // as the step.
                if (value == TimeSpan.Zero)
                    return;

                if (m_nMajorTickInterval != value.Ticks)
                {
                    if (m_DrawingExclusiveLock != null)
                        Monitor.Enter(m_DrawingExclusiveLock);

                    try
                    {
                        m_nMajorTickInterval = value.Ticks;
                        // The ticks are recalculated after the new interval is stored, so they are
                        // built with it, and they are rebuilt before listeners are notified.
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
        }

        protected virtual bool ShouldSerializeMajorTickInterval()
        {
            return (MajorTickInterval.Ticks != 36000000000L);
        }

        protected virtual void ResetMajorTickInterval()
        {
            MajorTickInterval = new TimeSpan(36000000000L);
        }

        internal override object PropertyMinValue
        {
            get { return PropertyMinDate; }
            set { PropertyMinDate = (System.DateTime)value; }
        }

        internal override object PropertyMaxValue
        {
            get { return PropertyMaxDate; }
            set { PropertyMaxDate = (System.DateTime)value; }
        }

        /// <summary>
        /// Holds a date that is separate from the displayed range and is reached only through
        /// PropertyMinValue. Storing a new value raises a change notification named "DispMinValue".
        /// </summary>
        internal DateTime PropertyMinDate
        {
            get { return m_dProperyMinValue; }
            set
            {
                if (m_dProperyMinValue != value)
                {
                    m_dProperyMinValue = value;
                    OnPropertyChanged(new PropertyChangedEventArgs("DispMinValue"));
                }
            }
        }

        internal DateTime PropertyMaxDate
        {
            get { return m_dProperyMaxValue; }
            set
            {
                if (m_dProperyMaxValue != value)
                {
                    m_dProperyMaxValue = value;
                    OnPropertyChanged(new PropertyChangedEventArgs("DispMaxValue"));
                }
            }
        }

        //DispMinValue
        private DateTime m_dDispMinValue = AxisDefaults.DateTimeMinValue;
        internal DateTime DispMinValue
        {
            get { return m_dDispMinValue; }
            set
            {
                if (m_dDispMinValue != value)
                {
                    // This check keeps the minimum strictly below the maximum. An equal or later
                    // value is ignored without error, which is why SetRange orders its two
                    // assignments.
                    if (value < m_dDispMaxValue)
                    {
                        m_dDispMinValue = value;
                        OnPropertyChanged(new PropertyChangedEventArgs("DispMinValue"));
                        RecalculateTicks(AutoMajorTickIntervals);
                    }
                }
            }
        }

        protected virtual bool ShouldSerializeDispMinValue()
        {
            return (DispMinValue != AxisDefaults.DateTimeMinValue);
        }

        protected virtual void ResetDispMinValue()
        {
            DispMinValue = AxisDefaults.DateTimeMinValue;
        }

        //DispMaxValue
        private DateTime m_dDispMaxValue = AxisDefaults.DateTimeMaxValue;
        internal DateTime DispMaxValue
        {
            get { return m_dDispMaxValue; }
            set
            {
                if (m_dDispMaxValue != value)
                {
                    // The maximum must stay strictly above the minimum. Otherwise the assignment
                    // is silently skipped and no ticks are recalculated.
                    if (value > m_dDispMinValue)
                    {
                        m_dDispMaxValue = value;
                        OnPropertyChanged(new PropertyChangedEventArgs("DispMaxValue"));
                        RecalculateTicks(AutoMajorTickIntervals);
                    }
                }
            }
        }

        protected virtual bool ShouldSerializeDispMaxValue()
        {
            return (DispMaxValue != AxisDefaults.DateTimeMaxValue);
        }

        protected virtual void ResetDispMaxValue()
        {
            DispMaxValue = AxisDefaults.DateTimeMaxValue;
        }

        public override bool SelectRegion(string sName)
        {
            Region selRegion = Regions[sName];
            if (selRegion == null)
                return false;

            // The new range keeps the current span and is centred on the region's midpoint. For
            // example, with a current span of 10 days and a region from day 20 to day 24, the
            // midpoint is day 22 and the new range runs from day 17 to day 27.
            TimeSpan halfInterval = new TimeSpan((((DateTime)MaxValue) - ((DateTime)MinValue)).Ticks / 2);
            DateTime midle = (DateTime)selRegion.StartValue + 
                new TimeSpan(((DateTime)selRegion.EndValue - (DateTime)selRegion.StartValue).Ticks / 2);
            SetRange((midle - halfInterval), (midle + halfInterval));
            return true;

        }

        public override string ToString()
        {
            return "DateTime Axis";
        }

        #region Protected Members
        internal override object GetMinimum(object value1, object value2)
        {
            // When the two dates are equal, value1 is returned. Both arguments must be boxed
            // DateTime values, or the casts throw.
            int dtCompareResult = DateTime.Compare((DateTime)value1, (DateTime)value2);
            if (dtCompareResult < 0)
                return (DateTime)value1;
            else if (dtCompareResult > 0)
                return (DateTime)value2;
            else
                return (DateTime)value1; 

        }

        internal override object GetMaximum(object value1, object value2)
        {
            int dtCompareResult = DateTime.Compare((DateTime)value1, (DateTime)value2);
            if (dtCompareResult < 0)
                return (DateTime)value2;
            else if (dtCompareResult > 0)
                return (DateTime)value1;
            else
                return (DateTime)value1;
        }

        internal override object PositionToValue(int iX)
        {
            long lMinValue = DispMinValue.Ticks;
            // Interpolates linearly from the axis origin. With X at 50, a length of 200 and iX at
            // 150, the fraction is 0.5, giving the minimum plus half the span. The product is
            // computed in float, so it has only about seven significant digits of the tick span.
            long lValue = lMinValue + (long)Math.Round((DispMaxValue.Ticks - DispMinValue.Ticks) *
                ((float)(iX - GetLocation().X) / (float)GetLength()));

            return new DateTime(lValue);
        }

        internal override string GetLabelText(int iX)
        {
            DateTime dtValue = Convert.ToDateTime(PositionToValue(iX));

            // A date label is produced only while InitialDateTime is at its default. Otherwise the
            // label is the elapsed time from InitialDateTime.
            if (InitialDateTime == AxisDefaults.InitialDateTime)
                return dtValue.ToString(StringFormat);

            TimeSpan dtInterval = dtValue.Subtract(InitialDateTime);

            // Hours are not wrapped at 24. A value 1 day, 2 hours, 3 minutes and 4 seconds after
            // InitialDateTime gives "26:03:04".
            return ((int)Math.Floor(dtInterval.TotalHours)).ToString() + ":" +
                dtInterval.Minutes.ToString("00") + ":" + dtInterval.Seconds.ToString("00");

        }

        internal override string FormatValue(object value)
        {
            // A null value yields an empty string. Other values follow the same two formatting
            // paths as GetLabelText, but start from a value instead of a pixel.
            if (value == null)
                return string.Empty;

            DateTime dtValue = Convert.ToDateTime(value);

            if (InitialDateTime == AxisDefaults.InitialDateTime)
                return dtValue.ToString(StringFormat);

            TimeSpan dtInterval = dtValue.Subtract(InitialDateTime);

            return ((int)Math.Floor(dtInterval.TotalHours)).ToString() + ":" +
                dtInterval.Minutes.ToString("00") + ":" + dtInterval.Seconds.ToString("00");

        }

        internal override int ValueToPosition(object value)
        {
            // int.MinValue serves as the position for a null value.
            if (value == null)
                return int.MinValue;

            DateTime dtValue = Convert.ToDateTime(value);
            // This is the inverse of PositionToValue. A date three quarters of the way through the
            // span, with X at 50 and a length of 200, maps to 50 + 150 = 200.
            return GetLocation().X + (int)Math.Round(
                (float)(dtValue.Ticks - DispMinValue.Ticks) /
				(float)(DispMaxValue.Ticks - DispMinValue.Ticks) *
                GetLength());
        }

        /// <summary>
        /// Both scans assume the items are sorted by X in ascending order. With X at days 1, 3, 5,
        /// 7 and 9 and a range of days 4 to 6, the first scan stops at index 2 and the second at
        /// index 3, giving bounds 1 and 3. An empty collection yields -1 and -1.
        /// </summary>
        internal override void GetDataItemBounds(DataItemCollection di, out int iFirstItem, out int iLastItem)
        {
            long lMinValue = DispMinValue.Ticks;
            long lMaxValue = DispMaxValue.Ticks;

            int count = di.Count;

            iFirstItem = iLastItem = -1;

            if (count <= 0)
                return;

            //Find out the fist item
            int idx = 0;
            for (; idx < count; idx++)
            {
                DateTime dt = Convert.ToDateTime(di[idx].X);
                if (dt.Ticks >= lMinValue)
                    break;
            }

            // Steps back one item so that the item just before the range is included, clamped to
            // index 0.
            iFirstItem = Math.Max(0, idx - 1);

            //Find out the last one
            for (; idx < count; idx++)
            {
                DateTime dt = Convert.ToDateTime(di[idx].X);
                if (dt.Ticks > lMaxValue)
                    break;
            }

            // Includes the first item past the range, or the last item if none lies past it. If
            // every item lies before the minimum, both bounds are count - 1.
            iLastItem = Math.Min(idx, count - 1);

        }

        internal override void CalculateMajorTicks()
        {
            // A stored interval of zero or less falls back to the whole displayed span, which
            // yields only a few ticks.
            long lMajorTickInterval = (m_nMajorTickInterval <= 0) ?
                DispMaxValue.Ticks - DispMinValue.Ticks : m_nMajorTickInterval;

            //Setup a margin in order to get this more fliky
            long setMin = (long)(Math.Floor((double)DispMinValue.Ticks / lMajorTickInterval)
                * lMajorTickInterval) - lMajorTickInterval;

            // Both ends snap outward to a multiple of the interval and then widen by one more
            // step. With a one-hour interval and a range of 09:20 to 11:40, the ticks run from
            // 08:00 to 13:00, which is six ticks, and the two outer ones fall outside the axis.
            long setMax = (long)(Math.Ceiling((double)DispMaxValue.Ticks / lMajorTickInterval)
                * lMajorTickInterval) + lMajorTickInterval;

            // If there would be more tick steps than pixels along the axis, the major ticks are
            // cleared and none are built.
            if (((setMax - setMin) / lMajorTickInterval) > GetLength())
            {
                //Clear Ticks
                GetOriginalMajorTickMarks().Clear();
                return;
            }

            List<AxisTick> lstTicks = new List<AxisTick>();
            bool bStop = false;

            // The loop starts at tick zero at the lowest, because DateTime cannot hold negative
            // ticks. The check inside the loop stops before a tick past DateTime.MaxValue would
            // make the constructor throw.
            for (long lTickValue = (setMin < 0 ? 0 : setMin); lTickValue <= setMax && !bStop;
                lTickValue += lMajorTickInterval)
            {
                if (lTickValue > DateTime.MaxValue.Ticks)
                    break;

                DateTime dt = new DateTime(lTickValue);
                lstTicks.Add(new AxisTick(ValueToPosition(dt), dt));
            }

            //Setup the Major ticks to have a beutiful formatted string value
            SetOriginalMajorTickMarks(lstTicks);

        }

        /// <summary>
        /// Pans the axis by iDelta pixels and keeps the span. With a 100-minute span over 200
        /// pixels, an iDelta of 20 moves the range 10 minutes later.
        /// </summary>
        internal override void ScaleAxis(int iDelta)
        {
            if (iDelta == 0)
                return;

            //Move the bar, if there are a serie shown
            int iCenter = GetLocation().X;
            long lDispInterval = DispMaxValue.Ticks - DispMinValue.Ticks;

            //Calc the new value for that position
            DateTime dtNewValue = Convert.ToDateTime(PositionToValue(iCenter + iDelta));
            // The start is clamped first and the end check second, so if the span is wider than
            // the viewport the end clamp wins.
            if (dtNewValue < ViewPortStart)
                dtNewValue = ViewPortStart;

            if (dtNewValue.Ticks + lDispInterval > ViewPortEnd.Ticks)
                dtNewValue = new DateTime(ViewPortEnd.Ticks - lDispInterval);

            SetRange((object)dtNewValue, (object)new DateTime(dtNewValue.Ticks + lDispInterval));
            
        }

        internal override void SetRange(object min, object max)
        {
            DateTime dtMin = (DateTime)min;
            DateTime dtMax = (DateTime)max;

            // An empty range is ignored, because the setters could not accept a minimum equal to
            // the maximum.
            if (dtMin.CompareTo(dtMax) == 0)
                return;

            // The order of the two assignments matters, because each setter rejects a value that
            // would cross the other bound. When the new range ends at or before the current
            // minimum, the minimum must move first, otherwise the new maximum would not exceed it
            // and would be dropped. In every other case the maximum moves first.
            if (dtMax.CompareTo(DispMinValue) <= 0)
            {
                //Need to shift the datapoints (avoiding one exception for less interval than
                //0)
                m_bShouldFirePropertyChanged = false;
                DispMinValue = dtMin;
                m_bShouldFirePropertyChanged = true;

                DispMaxValue = dtMax;
                
            }
            else
            {
                // The flag is cleared around the first assignment and set again before the second,
                // so only the second assignment runs with it set.
                m_bShouldFirePropertyChanged = false;
                DispMaxValue = dtMax;
                m_bShouldFirePropertyChanged = true;
            
                DispMinValue = dtMin;
            }
            
        }

        internal override void ResetRange()
        {
            // Restores both default bounds through the same ordered path as any other range
            // change.
            SetRange(AxisDefaults.DateTimeMinValue, AxisDefaults.DateTimeMaxValue);
        }

        // Dates are added and subtracted as tick counts.
        internal override object AddValues(object value1, object value2)
        {
            // Adding the tick counts of two dates can exceed DateTime.MaxValue, and subtracting
            // can give a negative count. In either case the DateTime constructor throws
            // ArgumentOutOfRangeException.
            return new DateTime(Convert.ToDateTime(value1).Ticks + Convert.ToDateTime(value2).Ticks);
        }

        internal override object SubtractValues(object value1, object value2)
        {
            return new DateTime(Convert.ToDateTime(value1).Ticks - Convert.ToDateTime(value2).Ticks);
        }
        #endregion

    }
}
