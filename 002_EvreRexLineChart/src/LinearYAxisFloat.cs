using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Threading;

namespace EvreRex.LineChart
{
    /// <summary>
    ///  Class that represents a linear axis with floating point values.
    /// </summary>
    public class LinearYAxisFloat : LinearYAxis
    {
        float minValue;
        float minViewPortValue;
        float maxViewPortValue;
        float maxValue = 10;
        float majorTickInterval = 2;
        /// <summary>
        /// The MinValue/MaxValue sentinels mean no scroll limit; ShouldSerialize and Reset compare
        /// against them.
        /// </summary>
        float viewPortStart = float.MinValue;
        float viewPortEnd = float.MaxValue;

        /// <summary>
        /// Initializes a new instance of the Axis class.
        /// </summary>
        public LinearYAxisFloat()
        {
        }


        internal LinearYAxisFloat(ChartBase modelArea)
            : base(modelArea)
        {
        }

        internal LinearYAxisFloat(int min, int max, int totalWidth, ChartBase graphics)
            : base(min, max, totalWidth, graphics)
        {
        }

        /// <summary>
        /// Gets or sets the start of chart y-axis view port.
        /// </summary>
        public float ViewPortStart
        {
            get { return viewPortStart; }
            set
            {
                if (viewPortStart != value)
                {
                    // The start may not exceed the current minimum, so a start above it is pulled
                    // back to MinValue and the visible range always stays scrollable.
                    if (value > (float)MinValue)
                    {
                        viewPortStart = (float)MinValue;
                    }
                    else
                    {
                        viewPortStart = value;

                    }
                }
            }
        }

        /// <span class="inherits">See <see cref="ShouldSerializeMajorTickInterval"/>.</span>
        protected virtual bool ShouldSerializeViewPortStart()
        {
            return ViewPortStart != float.MinValue;
        }

        /// <span class="inherits">See <see cref="Reset"/>.</span>
        protected virtual void ResetViewPortStart()
        {
            ViewPortStart = float.MinValue;
        }

        /// <summary>
        /// Gets or sets the end of chart y-axis view port.
        /// </summary>
        public float ViewPortEnd
        {
            get { return viewPortEnd; }
            set
            {
                if (viewPortEnd != value)
                {
                    // Likewise the end is raised to MaxValue whenever it would fall short of the
                    // current maximum.
                    if (value < (float)MaxValue)
                    {
                        viewPortEnd = (float)MaxValue;
                    }
                    else
                    {
                        viewPortEnd = value;
                    }
                }
            }
        }

        /// <span class="inherits">See <see cref="ShouldSerializeMajorTickInterval"/>.</span>
        protected virtual bool ShouldSerializeViewPortEnd()
        {
            return ViewPortEnd != float.MaxValue;
        }

        /// <span class="inherits">See <see cref="Reset"/>.</span>
        protected virtual void ResetViewPortEnd()
        {
            ViewPortEnd = float.MaxValue;
        }

        /// <summary>
        /// Gets or sets the the minimum value for an axis.
        /// </summary>
        public override object MinValue
        {
            get 
            { 
                return GetMinValue(); 
            }
            set 
            {
                // The lock is taken only when one exists; the set and the layout it triggers then
                // cannot interleave with drawing.
                if (this.m_DrawingExclusiveLock != null)
                    Monitor.Enter(this.m_DrawingExclusiveLock);

                try
                {
                    // A string is parsed through double, so designer or text input such as "3.5" is
                    // accepted; any other type must unbox as float or the cast throws.
                    if (value is string)
                        SetMinValue((float)Convert.ToDouble(value));
                    else
                        SetMinValue((float)value);
                }
                finally
                {
                    if (this.m_DrawingExclusiveLock != null)
                        Monitor.Exit(this.m_DrawingExclusiveLock);
                }
            }
        }

        /// <summary>
        /// Determines whether the MinValue property should be persisted.
        /// </summary>
        /// <returns><b>true</b> if the MinValue property should be persisted; otherwise
        /// <b>false</b>.</returns>
        protected virtual bool ShouldSerializeMinValue()
        {
            return GetMinValue() != 0;
        }

        /// <summary>
        /// Resets the MinValue property to its default value.
        /// </summary>
        protected virtual void ResetMinValue()
        {
            SetMinValue(0);
        }

        /// <summary>
        /// Gets or sets the maximum value for an axis.
        /// </summary>
        public override object MaxValue
        {
            get 
            { 
                return GetMaxValue(); 
            }
            set 
            {
                if (this.m_DrawingExclusiveLock != null)
                    Monitor.Enter(this.m_DrawingExclusiveLock);

                try
                {
                    // Same parsing rule as MinValue.
                    if (value is string)
                        SetMaxValue((float)Convert.ToDouble(value));
                    else
                        SetMaxValue((float)value);
                }
                finally
                {
                    if (this.m_DrawingExclusiveLock != null)
                        Monitor.Exit(this.m_DrawingExclusiveLock);
                }
            }
        }

        /// <summary>
        /// Determines whether the MaxValue property should be persisted.
        /// </summary>
        /// <returns><b>true</b> if the MaxValue property should be persisted; otherwise
        /// <b>false</b>.</returns>
        protected virtual bool ShouldSerializeMaxValue()
        {
            return GetMaxValue() != 10;
        }

        /// <summary>
        /// Resets the MaxValue property to its default value.
        /// </summary>
        protected virtual void ResetMaxValue()
        {
            SetMaxValue(10);
        }

        /// <summary>
        /// Gets or sets the interval for tick marks. 
        /// </summary>
        public virtual float MajorTickInterval
        {
            get { return majorTickInterval; }
            set
            {
                // A zero or negative interval is ignored, because tick generation would then never
                // advance.
                if (value <= 0)
                    return;
                if (majorTickInterval != value)
                {
                    if (this.m_DrawingExclusiveLock != null)
                        Monitor.Enter(this.m_DrawingExclusiveLock);

                    try
                    {
                        majorTickInterval = value;
                        RecalculateTicks(AutoMajorTickIntervals);
                        OnPropertyChanged(new PropertyChangedEventArgs("MajorTickInterval"));
                    }
                    finally
                    {
                        if (this.m_DrawingExclusiveLock != null)
                            Monitor.Exit(this.m_DrawingExclusiveLock);
                    }
                }
            }
        }

        /// <span class="inherits">See <see cref="ShouldSerializeMajorTickInterval"/>.</span>
        protected virtual bool ShouldSerializeMajorTickInterval()
        {
            return this.MajorTickInterval != 2;
        }

        /// <span class="inherits">See <see cref="Reset"/>.</span>
        protected virtual void ResetMajorTickInterval()
        {
            MajorTickInterval = 2;
        }

        #region InternalDataAccess

        internal override object GetMinViewPortValue()
        {
            return minViewPortValue;
        }

        internal override void SetMinViewPortValue(object value)
        {
            if (minViewPortValue != (float)value)
            {
                minViewPortValue = (float)value;
                OnPropertyChanged(new PropertyChangedEventArgs("ViewPortStart"));
            }
        }

        internal override object GetMaxViewPortValue()
        {
            return maxViewPortValue;
        }

        internal override void SetMaxViewPortValue(object value)
        {
            if (maxViewPortValue != (float)value)
            {
                maxViewPortValue = (float)value;
                OnPropertyChanged(new PropertyChangedEventArgs("ViewPortEnd"));
            }
        }

        internal float GetMinValue()
        {
            return minValue;
        }

        internal void SetMinValue(float value)
        {
            // A minimum at or above the current maximum is silently rejected, keeping min strictly
            // below max so the value span never reaches zero.
            if (minValue != value && value < maxValue)
            {
                minValue = value;
                OnPropertyChanged(new PropertyChangedEventArgs("MinValue"));
                RecalculateTicks(AutoMajorTickIntervals);
            }
        }

        /// <span class="internalBlockMember">INTERNAL CODE</span><br />
        /// <span class="internalBlockText">
        /// Determines whether the MinValue property should be persisted.
        /// </span>
        /// <returns><b>true</b> if the MinValue property should be persisted; otherwise
        /// <b>false</b>.</returns>
        protected virtual bool ShouldSerializeDispMinValue()
        {
            return GetMinValue() != 0;
        }

        /// <span class="internalBlockMember">INTERNAL CODE</span><br />
        /// <span class="internalBlockText">
        /// Resets the DispMinValue property to its default value.
        /// </span>
        protected virtual void ResetDispMinValue()
        {
            SetMinValue(0);
        }

        internal float GetMaxValue()
        {
            return maxValue;
        }

        internal void SetMaxValue(float value)
        {
            // A maximum at or below the current minimum is silently rejected, for the same reason.
            if (maxValue != value && value > minValue)
            {
                maxValue = value;
                OnPropertyChanged(new PropertyChangedEventArgs("MaxValue"));
                RecalculateTicks(AutoMajorTickIntervals);
            }
        }

        /// <summary>
        /// Determines whether the MaxValue property should be persisted.
        /// INTERNAL CODE
        /// </summary>
        /// <returns><b>true</b> if the MaxValue property should be persisted; otherwise
        /// <b>false</b>.</returns>
        protected virtual bool ShouldSerializeDispMaxValue()
        {
            return GetMaxValue() != 10;
        }

        /// <span class="internalBlockMember">INTERNAL CODE</span><br />
        /// <span class="internalBlockText">
        /// Resets the DispMaxValue property to its default value.
        /// </span>
        protected virtual void ResetDispMaxValue()
        {
            SetMaxValue(10);
        }

        #endregion InternalDataAccess

        /// <summary>
        /// When overriden in derived class, select value region of the axis.
        /// </summary>
        /// <param name="sName">Region name to select.</param>
        /// <returns>True if the region name exists, otherwise false.</returns>
        public override bool SelectRegion(string sName)
        {
            Region r = Regions[sName];
            if (r == null)
            {
                return false;
            }

            // The view keeps its current span and only moves its centre onto the region.
            float viewportWidth = (float)MaxValue - (float)MinValue;
            float regionCenter = ((float)r.StartValue + (float)r.EndValue) / 2;

            SetRange(regionCenter - viewportWidth/2, regionCenter + viewportWidth / 2);

            return true;
        }

        internal override object GetMinimum(object a, object b)
        {
            return Math.Min((float) a, (float) b);
        }

        internal override object GetMaximum(object a, object b)
        {
            return Math.Max((float) a, (float) b);
        }

        internal override object PositionToValue(int pixel)
        {
            // Linear map from pixel to value. With min 0, max 10, size 200 and top at 300, pixel
            // 200 gives 0 + 10 * (100/200) = 5.
            float result = ((float)GetMinValue() + ((float)GetMaxValue() - (float)GetMinValue())
                *((float)(GetLocation().Y-pixel)/(float)GetLength()));
                
            return result;
        }

        internal override string GetLabelText(int pixel)
        {
            return ((float)PositionToValue(pixel)).ToString(StringFormat);
        }

        internal override string FormatValue(object value)
        {
            if (value == null)
                return string.Empty;
            return ((float)Convert.ToDouble(value)).ToString(StringFormat);
        }

        internal override int ValueToPosition(object value)
        {
            if (value == null)
                return int.MinValue;

            float valueFloat = (float)Convert.ToDouble(value);

            if (float.IsInfinity(valueFloat))
                return int.MaxValue;

            // Inverse of PositionToValue, rounded to the nearest pixel. With the same numbers, value 5
            // maps to 300 - 100 = 200.
            return GetLocation().Y - (int) Math.Round(
                ((valueFloat - GetMinValue()) / (GetMaxValue() - GetMinValue()))*GetLength());
        }

        internal override void CalculateMajorTicks()
        {
            // Going through decimal rounds the float to its shortest decimal form, so 0.1f becomes
            // 0.1 rather than 0.100000001. This keeps the tick values below from drifting.
            double majorTickIntervalCopy = (double) Convert.ToDecimal(MajorTickInterval);
            
            double sign = majorTickIntervalCopy <= 0 ? (GetMaxValue() - GetMinValue()) : majorTickIntervalCopy;

            // Start and end are snapped outward to multiples of the interval. With min 1.5, max 9
            // and interval 2, ticks run 0, 2, 4, 6, 8, 10, and RecalculateTicks later drops the ones
            // off screen.
            double start = Math.Floor(GetMinValue()/sign)*sign;
            double end = Math.Ceiling(GetMaxValue()/sign)*sign;

            List<AxisTick> validTicks = new List<AxisTick>();

            for (double current = start; current <=end; current+= sign)
            {
               validTicks.Add(new AxisTick(ValueToPosition(current), current));
            }

            SetOriginalMajorTickMarks(validTicks);
        }

        internal override void ScaleAxis(int pixelDelta)
        {
            if (pixelDelta != 0)
            {
                int y = GetLocation().Y;

                float v1 = (float) GetMaxValue() - (float) GetMinValue();
                // The value under pixel top plus delta becomes the new minimum. A shift of delta
                // pixels is therefore a value shift of delta * span / GetLength().
                float v1New = Convert.ToSingle(PositionToValue(y + pixelDelta));
                if (v1New < (float)ViewPortStart)
                {
                    v1New = (float)ViewPortStart;
                } 
                // The end clamp is applied after the start clamp, so it wins when the limits are
                // narrower than the span.
                if (v1New + v1 > ViewPortEnd)
                {
                    v1New = (float) ViewPortEnd - v1;
                }

                SetRange(v1New, v1New + v1);
            }
        }

        internal override void SetRange(object value1, object value2)
        {
            float v1, v2;
            v1 = (float)value1;
            v2 = (float)value2;

            // An empty range is ignored so min and max can never collapse onto one value.
            if (v1 == v2)
                return;

            // Order matters because each setter rejects values that cross the other bound. When
            // the new range ends at or below the current minimum, min is lowered first so the new
            // max is accepted; otherwise max is raised first.
            if (v2 <= GetMinValue())
            {
                SetMinValue(v1);
                SetMaxValue(v2);
            }
            else
            {
                SetMaxValue(v2);
                SetMinValue(v1);
            }
        }


        internal override void ResetRange()
        {
            SetRange(0f, 10f);
        }

        internal override object AddValues(object value1, object value2)
        {
            return Convert.ToSingle(value1) + Convert.ToSingle(value2);
        }

        internal override object SubtractValues(object value1, object value2)
        {
            return Convert.ToSingle(value1) - Convert.ToSingle(value2);
        }
    }

}
