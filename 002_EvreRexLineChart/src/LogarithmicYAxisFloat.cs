/*
 * Implements a logarithmic Y axis for float data. The visible range is held as base-10 exponents,
 * by default -1 to 3, which is 0.1 to 1000. MinValue, MaxValue and SetRange take and return plain
 * values and convert them with Log10 and Pow. Any accepted change to either exponent bound
 * recomputes the major tick count, raises a change event and recalculates the ticks.
 * ValueToPosition and PositionToValue map between values and pixels by interpolating the exponent
 * linearly along the axis length. Region selection, scrolling and range resets all go through
 * SetRange.
 */
using System;
using System.ComponentModel;
using System.Drawing;

using EvreRex.Common.Layout;

namespace EvreRex.LineChart
{
    /// <summary>
    /// 极<c> Float的</ C>类型轴的<see cref="的LineChart"/>
    /// </summary>
    public class LogarithmicYAxisFloat : LogarithmicYAxis
    {
        #region 构造函数...
        /// <summary>
        /// 初始化一个新的<see cref="LogarithmicYAxisFloat"/>类的一个实例.
        /// </summary>
        public LogarithmicYAxisFloat()
            : base()
        {
            Initialize();
        }

        /// <summary>
        /// 初始化一个新的<see cref="LogarithmicYAxisFloat"/>类的一个实例.
        /// </summary>
        /// <param name="parent">该对象所属到父容器(通常为LineChart)</param>
        internal LogarithmicYAxisFloat(ChartBase parent)
            : base(parent)
        {
            Initialize();
        }

        /// <summary>
        /// 初始化一个新的<see cref="LogarithmicYAxisFloat"/>类的一个实例。
        /// </summary>
        /// <param name="nBarWidth"> </ param>
        /// <param name="nBarX"></param>
        /// <param name="nBarY"></param>
        /// <param name="parent"></param>
        internal LogarithmicYAxisFloat(int nBarWidth, int nBarX, int nBarY, ChartBase parent)
            : base(nBarWidth, nBarX, nBarY, parent)
        {
            Initialize();
        }
        #endregion

        #region 数据...
        /// <summary>
        /// The stored minimum and maximum behind DispMinValue and DispMaxValue. Setting them only
        /// raises events and does not move the drawn range.
        /// </summary>
        private float m_fDispMinValue;
        private float m_fDispMaxValue;
        /// <summary>
        /// The visible range as exponents of ten, where -1 and 3 mean 0.1 to 1000.
        /// SetDisplayRangeMin and SetDisplayRangeMax keep the minimum strictly below the maximum.
        /// </summary>
        private float m_fDisplayRangeMin = -1f;
        private float m_fDisplayRangeMax = 3f;
        /// <summary>
        /// 获取或设置<see cref="ViewPort"/>的开始，代表轴的最小值
        /// <remarks>在设置的值不能大于<see cref="YAxis.MinValue"/>属性的值，切记！</remarks>
        /// </summary>
        /// <value>轴的最小值</value>
        public float ViewPortStart
        {
            get
            {
                return m_ViewPortStart;
            }
            set
            {
                if (m_ViewPortStart != value)
                {
                    // A start above the axis minimum is pulled down to it: with MinValue 0.1,
                    // setting 5 stores 0.1. MinValue is a boxed float, so the cast unboxes it.
                    if (value > (float)MinValue)
                        m_ViewPortStart = (float)MinValue;
                    else
                        m_ViewPortStart = value;
                }
            }
        }
        /// <summary>
        /// 返回一个<<c>真</ C>，如果属性<see cref="ViewPortStart"/>属性需要被序列化。
        /// </summary>
        /// <returns> </ returns>
        protected virtual bool ShouldSerializeViewPortStart()
        {
            // float.MinValue is the unset default, so only a start that was actually set is
            // serialized.
            return !(ViewPortStart == float.MinValue);
        }
        /// <summary>
        /// 将<see cref="ViewPortStart"/>为默认值
        /// </summary>
        protected virtual void ResetViewPortStart()
        {
            ViewPortStart = float.MinValue;
        }

        private float m_ViewPortStart = float.MinValue;
        /// <summary>
        /// 获取或设置ViewPort 的结束，代表轴的最大值
        /// <remarks>在设置的值不能小于<see cref="YAxis.MaxValue"/>属性的值，切记！</remarks>
        /// </summary>
        /// <value>轴的最大值</value>
        public float ViewPortEnd
        {
            get
            {
                return m_ViewPortEnd;
            }
            set
            {
                if (m_ViewPortEnd != value)
                {
                    // An end below the axis maximum is raised to it: with MaxValue 1000, setting
                    // 50 stores 1000.
                    if (value < (float)MaxValue)
                        m_ViewPortEnd = (float)MaxValue;
                    else
                        m_ViewPortEnd = value;
                }
            }
        }
        /// <summary>
        /// 返回一个<c> true </ c>如果属性<see cref="ViewPortEnd"/>属性需要被序列化。
        /// </summary>
        /// <returns> </ returns>
        protected virtual bool ShouldSerializeViewPortEnd()
        {
            return !(ViewPortEnd == float.MaxValue);
        }
        /// <summary>
        /// 将<see cref="ViewPortEnd"/>为默认值。
        /// </summary>
        protected virtual void ResetViewPortEnd()
        {
            ViewPortEnd = float.MaxValue;
        }

        private float m_ViewPortEnd = float.MaxValue;
        /// <summary>
        /// 获取或设置最小值为YAxis，值必须大于0 
        /// </summary>
        /// <value>Y-axis上的最小值</value>
        public override object MinValue
        {
            get
            {
                // Returns 10 raised to the minimum exponent, which is 0.1 at the default exponent
                // -1.
                return (float)Math.Pow(10, GetDispMinValueAsDouble());
            }
            set
            {
                float val;
                if (value is string)
                    val = (float)Convert.ToDouble(value);
                else
                    val = (float)value;

                // Zero and negative values have no logarithm and are ignored without any error.
                if (val > 0)
                {
                    // Holds the chart's drawing lock, when this axis has one, while the range and
                    // ticks change.
                    if (m_DrawingExclusiveLock != null)
                        System.Threading.Monitor.Enter(m_DrawingExclusiveLock);
                    try
                    {
                        // For example, 0.01 gives exponent -2, which SetDisplayRangeMin accepts
                        // only while it is below the current maximum exponent.
                        float dispMinValue = (float)Math.Log10(val);
                        SetDisplayRangeMin(dispMinValue);
                    }
                    finally
                    {
                        if (m_DrawingExclusiveLock != null)
                            System.Threading.Monitor.Exit(m_DrawingExclusiveLock);
                    }
                }
            }
        }
        /// <summary>
        /// 返回一个<c> true </ c>如果<see cref="MinValue"/>属性需要被序列化。
        /// </summary>
        /// <returns> </ returns>
        protected virtual bool ShouldSerializeMinValue()
        {
            // Compares the exponent, not the value, so the default tested here is exponent 0, a
            // value of 1, which is what ResetMinValue sets.
            return !(GetDispMinValueAsDouble() == 0);
        }
        /// <summary>
        /// 将<see cref="MinValue"/>属性为0。
        /// </summary>
        protected virtual void ResetMinValue()
        {
            SetDisplayRangeMin((float)0);
        }

        /// <summary>
        /// 获取或设置最大值的Y轴,值必须大于0
        /// </summary>
        /// <value>Y轴的最大值</value>
        public override object MaxValue
        {
            get
            {
                return (float)Math.Pow(10, GetDispMaxValueAsDouble());
            }
            set
            {
                float val;
                if (value is string)
                    val = (float)Convert.ToDouble(value);
                else
                    val = (float)value;
                if (val > 0)
                {
                    float dispMaxValue = (float)Math.Log10(val);

                    if (m_DrawingExclusiveLock != null)
                        System.Threading.Monitor.Enter(m_DrawingExclusiveLock);
                    try
                    {
                        SetDisplayRangeMax(dispMaxValue);
                    }
                    finally
                    {
                        if (m_DrawingExclusiveLock != null)
                            System.Threading.Monitor.Exit(m_DrawingExclusiveLock);
                    }
                }
            }
        }
        /// <summary>
        /// 返回一个<c> true </ c>如果<see cref="MaxValue"/>属性需要被序列化。
        /// </summary>
        /// <returns> </ returns>
        protected virtual bool ShouldSerializeMaxValue()
        {
            // The default tested is exponent 10, a value of 1e10, which matches ResetMaxValue.
            return !(GetDispMaxValueAsDouble() == 10);
        }
        /// <summary>
        /// 将<see cref="MaxValue"/>为默认值。
        /// </summary>
        protected virtual void ResetMaxValue()
        {
            SetDisplayRangeMax((float)10);
        }

        #region DispMinValue...
        /// <summary>
        /// 获取或设置显示在极轴的最低值
        /// </summary>
        internal override object DispMinValue
        {
            get
            {
                return GetDispMinValue();
            }
            set
            {
                // The incoming object must be a boxed float, because it is unboxed directly.
                SetDispMinValue((float)value);
            }
        }
        /// <summary>
        /// 获取<see cref="DispMinValue"/>属性的值
        /// </summary>
        /// <returns>值</returns>
        internal float GetDispMinValue()
        {
            return m_fDispMinValue;
        }
        /// <summary>
        /// 设置<see cref="YAxis.DispMinValue"/>属性
        /// </summary>
        /// <param name="value"> </ param>
        internal void SetDispMinValue(float value)
        {
            // Assigning the value already held raises no event.
            if (m_fDispMinValue != value)
            {
                m_fDispMinValue = value;
                OnPropertyChanged(new PropertyChangedEventArgs("DispMinValue"));
            }
        }
        /// <summary>
        /// 获取显示范围的最小值（对数）
        /// </summary>
        /// <returns>值</returns>
        internal float GetDispMinValueAsDouble()
        {
            return m_fDisplayRangeMin;
        }
        /// <summary>
        /// 设置显示范围的最小值（对数），该值必须小于显示范围的最大值
        /// </summary>
        /// <param name="value">值</param>
        internal void SetDisplayRangeMin(float value)
        {
            // A value equal to the current one, or not strictly below the maximum exponent, is
            // dropped silently, which keeps min below max at all times. A caller changing both
            // bounds therefore has to order the calls, as SetRange does.
            if (m_fDisplayRangeMin != value && value < m_fDisplayRangeMax)
            {
                m_fDisplayRangeMin = value;
                // The tick count is updated first so the recalculation below works with the count
                // for the new span. AutoMajorTickIntervals decides whether the major ticks are
                // rebuilt from scratch.
                SetMajorTickCount(GetMajorTickNumber());
                OnPropertyChanged(new PropertyChangedEventArgs("MinValue"));
                RecalculateTicks(AutoMajorTickIntervals);
            }
        }
        /// <summary>
        /// 返回一个<c> true </ c>如果该属性需要被序列化。
        /// </summary>
        /// <returns> </ returns>
        protected virtual bool ShouldSerializeDispMinValue()
        {
            return !(GetDispMinValueAsDouble() == 0);
        }
        /// <summary>
        /// 将该属性默认的值。
        /// </summary>
        protected virtual void ResetDispMinValue()
        {
            SetDisplayRangeMin((float)0);
        }
        #endregion

        #region DispMaxValue...
        /// <summary>
        /// 获取或设置显示在极轴上的最大值
        /// </summary>
        internal override object DispMaxValue
        {
            get
            {
                return GetDispMaxValue();
            }
            set
            {
                SetDispMaxValue((float)value);
            }
        }
        /// <summary>
        /// 获取<see cref="DispMaxValue"/>属性的值
        /// </summary>
        /// <returns>值</returns>
        internal float GetDispMaxValue()
        {
            return m_fDispMaxValue;
        }
        /// <summary>
        /// 设置<see cref="YAxis.DispMaxValue"/>属性
        /// </summary>
        /// <param name="value">值</param>
        internal void SetDispMaxValue(float value)
        {
            if (m_fDispMaxValue != value)
            {
                m_fDispMaxValue = value;
                OnPropertyChanged(new PropertyChangedEventArgs("DispMaxValue"));
            }
        }
        /// <summary>
        /// 获取显示范围的最大值（对数）
        /// </summary>
        /// <value>值</value>
        internal float GetDispMaxValueAsDouble()
        {
            return m_fDisplayRangeMax;
        }
        /// <summary>
        /// 设置显示范围的最大值（对数），该值必须大于显示范围的最小值
        /// </summary>
        /// <param name="value">值</param>
        internal void SetDisplayRangeMax(float value)
        {
            // Mirrors SetDisplayRangeMin: the value is accepted only when it differs from the
            // current one and is strictly above the minimum exponent.
            if (m_fDisplayRangeMax != value && value > m_fDisplayRangeMin)
            {
                m_fDisplayRangeMax = value;
                SetMajorTickCount(GetMajorTickNumber());
                OnPropertyChanged(new PropertyChangedEventArgs("MaxValue"));
                RecalculateTicks(AutoMajorTickIntervals);
            }
        }
        /// <summary>
        /// 返回一个<c> true </ c>如果属性需要被序列化。
        /// </summary>
        /// <returns></returns>
        protected virtual bool ShouldSerializeDispMaxValue()
        {
            return !(GetDispMaxValueAsDouble() == 10);
        }
        /// <summary>
        /// 将属性为默认值。
        /// </summary>
        protected virtual void ResetDispMaxValue()
        {
            SetDisplayRangeMax((float)10);
        }
        #endregion
        #endregion

        #region 方法...
        private void Initialize()
        {
            SetDisplayRangeMin(-1f);
            SetDisplayRangeMax(3f);
        }

        #region SelectRegion...
        /// <summary>
        /// 选择所需的区域，轴和移动到那里
        /// </summary>
        /// <param name="Name"></param>
        public override bool SelectRegion(string Name)
        {
            // Looks the region up by name. An unknown name returns false and leaves the range
            // unchanged.
            Region region = Regions[Name];
            if (region == null)
                return false;

            // The width and centre are taken in exponents, as the axis draws them, then passed as
            // values, which SetRange converts back to exponents.
            float range = GetDispMaxValueAsDouble() - GetDispMinValueAsDouble();
            // The region bounds are unboxed as floats. For example, with current exponents -1 to 3
            // (width 4), a region from 10 to 1000 has centre 2, so the new range is 10^0 to 10^4,
            // which is 1 to 10000.
            float regionCentre = ((float)Math.Log10((float)region.StartValue) + (float)Math.Log10((float)region.EndValue)) / 2;
            SetRange((float)Math.Pow(10, regionCentre - range / 2), (float)Math.Pow(10, regionCentre + range / 2));
            return true;
        }
        #endregion

        #region GetDisplayValues...
        /// <summary>
        /// X值相似，将返回较低的
        /// </summary>
        /// <param name="aFirst">第一价值</param>
        /// <param name="aSecond">第二值</param>
        /// <returns>低值</returns>
        internal override object GetMinimum(object aFirst, object aSecond)
        {
            // Both arguments must be boxed floats, because they are unboxed directly.
            return Math.Min((float)aFirst, (float)aSecond);
        }

        /// <summary>
        /// 高的Y值相似，将返回较高的对象
        /// </summary>
        /// <param name="aFirst">第一值</param>
        /// <param name="aSecond">第二值</param>
        /// <returns>返回较高值</returns>
        internal override object GetMaximum(object aFirst, object aSecond)
        {
            return Math.Max((float)aFirst, (float)aSecond);
        }

        /// <summary>
        /// 在指定的y位置的值
        /// </summary>
        /// <param name="yPos"> 价值的轴上的Y位置是</ param>
        /// <returns>值</returns>
        internal override object PositionToValue(int yPos)
        {
            // Interpolates the exponent linearly by the pixel distance above the axis origin. With
            // origin Y 400, length 200 and exponents -1 to 3, yPos 300 is halfway up, giving
            // exponent 1 and value 10.
            float result = (float)GetDispMinValueAsDouble() + ((float)GetDispMaxValueAsDouble() - (float)GetDispMinValueAsDouble()) * ((float)(GetLocation().Y - yPos) / (float)GetLength());
            return (float)Math.Pow(10, result);
        }

        /// <summary>
        /// String类型表示在指定的y位置的值（显示在轴段）
        /// </summary>
        /// <param name="yPos"> 价值的轴上的Y位置是</ param>
        /// <returns>字符串表示该值</returns>
        internal override string GetLabelText(int yPos)
        {
            // The label is the value at that pixel, formatted with the axis StringFormat.
            return ((float)PositionToValue(yPos)).ToString(StringFormat);
        }

        /// <summary>
        /// 的String类型表示对象的值（显示在箭头上）
        /// </summary>
        /// <param name="Value">值</param>
        /// <returns>字符串表示该值</returns>
        internal override string FormatValue(object Value)
        {
            if (Value == null)
                return string.Empty;

            return ((float)Convert.ToDouble(Value)).ToString(StringFormat);
        }

        /// <summary>
        /// Y方面位置的给定值
        /// </summary>
        /// <param name="aValue">所需的Y轴的值</param>
        /// <returns>位置在轴上的Y轴上</returns>
        internal override int ValueToPosition(object aValue)
        {
            // A null value maps to int.MinValue, and zero, whose Log10 is negative infinity, maps
            // to int.MaxValue. PatternedLine.GetPointCount treats both of these as off-scale
            // markers.
            if (aValue == null) return int.MinValue;

            float log = (float)Math.Log10(Convert.ToDouble(aValue));

            if (float.IsInfinity(log))
                return int.MaxValue;

            // The inverse of PositionToValue. With origin 400, length 200 and exponents -1 to 3,
            // the value 100 (exponent 2) lies 3/4 of the way up, giving 400-150=250.
            return GetLocation().Y - (int)Math.Round((float)(log - GetDispMinValueAsDouble()) / ((float)GetDispMaxValueAsDouble() - (float)GetDispMinValueAsDouble()) * GetLength());
        }
        #endregion

        internal override void ResetRange()
        {
            // The range the axis starts with: exponents -1 to 3.
            SetRange(0.1f, 1000f);
        }

        internal override object AddValues(object value1, object value2)
        {
            // Convert.ToSingle accepts any convertible type, so these two methods do not require
            // boxed floats.
            return Convert.ToSingle(value1) + Convert.ToSingle(value2);
        }

        internal override object SubtractValues(object value1, object value2)
        {
            return Convert.ToSingle(value1) - Convert.ToSingle(value2);
        }

        #region SetDisplayRange...
        /// <summary>
        /// 设置显示轴范围
        /// </summary>
        /// <param name="minimum">拐点最大设置(设置的值大于0)</param>
        /// <param name="maximum">拐点最小设定(设置的值大于0)</param>
        internal override void SetRange(object minimum, object maximum)
        {
            // Both bounds must be boxed floats. A negative bound gives a NaN exponent, which fails
            // the comparison in either setter, so that bound is left unchanged.
            float minValue = (float)Math.Log10((float)minimum);
            float maxValue = (float)Math.Log10((float)maximum);

            // A zero-width range is refused, because positions are computed by dividing by the
            // exponent span.
            if (minValue == maxValue)
                return;

            // The order matters because each setter rejects a value that crosses the other bound.
            // A range ending at or below the current minimum sets the minimum first; otherwise the
            // maximum is raised first so the new minimum fits under it.
            if (maxValue <= GetDispMinValueAsDouble())
            {
                SetDisplayRangeMin(minValue);
                SetDisplayRangeMax(maxValue);
            }
            else
            {
                // For example, going from exponents -1..3 to 4..5, raising the maximum to 5 first
                // lets the minimum 4 fit below it. Setting 4 first would be rejected because it is
                // not below 3.
                SetDisplayRangeMax(maxValue);
                SetDisplayRangeMin(minValue);
            }
        }
        #endregion

        #region GenerateMajorTickValues...
        /// <summary>
        /// 生成主要之(<c> </ c>记录值
        /// </summary>
        internal override void CalculateMajorTicks()
        {
            // Ticks start at the power of ten at or below the minimum exponent. The floor of -15
            // keeps the rounding digits used below within the limit of 15 that Math.Round allows.
            int nMinLogVal = Math.Max((int)Math.Floor(GetDispMinValueAsDouble()), -15);
            float tick = (float)Math.Pow(10, nMinLogVal);
            int nNumberOfMajorTicks = GetMajorTickCount();
            System.Collections.Generic.List<AxisTick> tickValues = new System.Collections.Generic.List<AxisTick>(nNumberOfMajorTicks);

            for (int i = 0; i < nNumberOfMajorTicks; i++)
            {
                tickValues.Add(new AxisTick(ValueToPosition(tick), tick));
                // Each step multiplies by ten and rounds to as many decimals as the current
                // negative exponent needs, which removes float drift. From exponent -1 with five
                // ticks this yields 0.1, 1, 10, 100 and 1000, with the digit count falling to 0
                // once the exponent reaches 0.
                tick = (float)Math.Round((tick *= 10), Math.Abs(nMinLogVal));
                if (nMinLogVal < 0)
                    nMinLogVal++;
            }
            SetOriginalMajorTickMarks(tickValues);
        }
        #endregion

        #region MoveAxisPhysical...
        /// <summary>
        /// 物理轴移动
        /// </summary>
        /// <param name="ticks"> </ param>
        internal override void ScaleAxis(int ticks)
        {
            // Zero pixels means no movement, so the range is left as it is.
            if (ticks == 0)
                return;

            int baseYPos = GetLocation().Y;//y轴值
            float logRange = GetDispMaxValueAsDouble() - GetDispMinValueAsDouble();
            // The new minimum is the value at the pixel shifted by ticks from the origin, and the
            // exponent width is kept. With exponents -1 to 3 over 200 pixels, ticks 50 gives
            // exponent -2, so the range becomes 0.01 to 100.
            float min = (float)PositionToValue(baseYPos + ticks);
            float max = (float)Math.Pow(10, Math.Log10(min) + logRange);
            SetRange(min, max);
        }
        #endregion

        /// <summary>
        /// Returns the numbers of major ticks. (Maximum possible)
        /// </summary>
        /// <returns>Number of major ticks</returns>
        private int GetMajorTickNumber()
        {
            // Counts the whole decades that cover the range, both ends included. Exponents -1 to 3
            // give 3-(-1)+1=5 ticks, and -0.5 to 2.3 also give 5.
            return (int)(Math.Ceiling(m_fDisplayRangeMax) - Math.Floor(m_fDisplayRangeMin) + 1);
        }
        #endregion
    }
}
