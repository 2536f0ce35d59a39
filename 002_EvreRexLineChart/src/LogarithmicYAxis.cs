/*
 * Lays out a Y axis on a base-10 logarithmic scale. The minor tick count is forced to either 0 or
 * 8. RecalculateTicks takes the major ticks that a subclass builds and keeps the visible ones,
 * then computes the pixel positions of the minor ticks. A subclass supplies the major tick values
 * and positions through CalculateMajorTicks, and the stored minimum and maximum through
 * DispMinValue and DispMaxValue. RecalculateTicks reads the stored major ticks, so when a rebuild
 * is forced it runs first.
 */
using System;
using System.Collections.Generic;
using EvreRex.Common.Layout;

namespace EvreRex.LineChart
{
    /// <summary>
    /// 对数Y轴基类
    /// </summary>
    public abstract class LogarithmicYAxis : YAxis
    {
        #region 构造函数...
        /// <summary>
        /// 初始化一个 LogarithmicYAxis 类的新实例
        /// </summary>
        public LogarithmicYAxis()
            : base()
        {
            Initialize();
        }

        /// <summary>
        /// 初始化一个 LogarithmicYAxis 类的新实例
        /// </summary>
        /// <param name="parent">父容器，一般为LineChart对象</param>
        internal LogarithmicYAxis(ChartBase parent)
            : base(parent)
        {
            Initialize();
        }

        /// <summary>
        /// 初始化一个 LogarithmicYAxis 类的新实例
        /// </summary>
        /// <param name="nBarWidth">坐标柱宽度</param>
        /// <param name="nBarX">坐标柱左上角X值</param>
        /// <param name="nBarY">坐标柱左上角Y值</param>
        /// <param name="parent">父容器，一般为LineChart对象</param>
        internal LogarithmicYAxis(int nBarWidth, int nBarX, int nBarY, ChartBase parent)
            : base(nBarWidth, nBarX, nBarY, parent)
        {
            Initialize();
        }
        #endregion

        #region 数据...
        #region MinorTicks...
        /// <summary>
        /// 获取或设置刻度线的数量
        /// <remarks>实际显示8根刻度线，大于0时表示显示次刻度线</remarks>
        /// </summary>
        public override int MinorTickCount
        {
            get
            {
                return base.MinorTickCount;
            }

            set
            {
                // Any non-zero request, negative ones included, becomes 8: one minor tick for each
                // value from 2 to 9 inside a decade.
                value = (value == 0) ? 0 : 8;
                base.MinorTickCount = value;
            }
        }
        #endregion
        #endregion

        /// <summary>
        /// Gets or sets the stored minimum of the axis, kept apart from the displayed range.
        /// </summary>
        internal abstract object DispMinValue { get; set; }

        /// <summary>
        /// Gets or sets the stored maximum of the axis, kept apart from the displayed range.
        /// </summary>
        internal abstract object DispMaxValue { get; set; }

        #region 方法...
        /// <summary>
        /// 初始化对对象
        /// </summary>
        private void Initialize()
        {
            // Passes the value left by the base constructor back through the override above, so
            // every axis starts with either 0 or 8 minor ticks.
            MinorTickCount = MinorTickCount;
        }

        #region PrepareMajorTickCollection...
        /// <summary>
        /// 准备主刻度集
        /// </summary>
        /// <param name="forceCleanup">如果设置为<c>true</c>，强制重新生成主刻度值</param>
        internal override void RecalculateTicks(bool forceCleanup)
        {
            // The rebuild has to come first because the loop below reads the stored major ticks
            // and their pixel positions.
            if (forceCleanup)
                CalculateMajorTicks();

            GetLocation();
            int nNumberOfMajorTicks = GetMajorTickCount();
            int nMinorTicks = MinorTickCount;
            List<AxisTick> majorTickValues = GetOriginalMajorTickMarks();
            List<AxisTick> majorTicks = new List<AxisTick>(nNumberOfMajorTicks);
            List<int> minorTicks = new List<int>((nNumberOfMajorTicks - 1) * nMinorTicks);

            // The axis origin Y is the bottom edge in pixels and values rise upward, so the
            // visible span runs from this Y up to Y minus the axis length.
            int nChartHeight = GetLocation().Y;
            int nChartMinYPos = nChartHeight - GetLength();

            int nMajorTickPosition;
            double dSpacing;
            int i, j;
            for (i = 0; i < nNumberOfMajorTicks - 1; i++)
            {
                nMajorTickPosition = majorTickValues[i].GetPosition();
                dSpacing = Math.Round((double)(nMajorTickPosition - majorTickValues[i + 1].GetPosition()));
                for (j = 1; j <= nMinorTicks; j++)
                {
                    // Minor tick j sits at log10(j+1) of the decade gap above the lower major
                    // tick. With majors at 400 and 300 the gap is 100, so j=1 lands at 400-30=370
                    // and j=8 at 400-95=305.
                    int nMinorTickPos = nMajorTickPosition - (int)(dSpacing * Math.Log10(j + 1));
                    // Ticks outside the axis span are dropped, not clamped to its edge.
                    if (nMinorTickPos <= nChartHeight && nMinorTickPos >= nChartMinYPos)
                        minorTicks.Add(nMinorTickPos);
                }

                if (nMajorTickPosition <= nChartHeight && nMajorTickPosition >= nChartMinYPos)
                    majorTicks.Add(majorTickValues[i]);
            }

            // The loop pairs each tick with the next one, so the last major tick, which has no
            // successor, is range-checked here on its own.
            nMajorTickPosition = majorTickValues[i].GetPosition();
            if (nMajorTickPosition >= nChartMinYPos 
                && nMajorTickPosition <= nChartHeight)
                majorTicks.Add(majorTickValues[i]);

            // The stored major ticks are replaced by only the visible ones, and the minor pixel
            // positions are handed to SetMajorTickCountList.
            SetOriginalMajorTickMarks(majorTicks);
            SetMajorTickCountList(minorTicks);
        }
        #endregion
        #endregion
    }
}
