/*
 * Draws one line segment into a bitmap pixel by pixel with Bresenham's algorithm, lighting a pixel
 * only where a repeating on/off pattern is true. The segment is first clipped to the bitmap.
 * NextPatternIndex carries the pattern phase: it is advanced by the clipped-off lengths before
 * drawing, stepped once per drawn pixel, and finally set to the start index plus the full
 * unclipped length. This lets consecutive segments continue the dash pattern across their joins.
 */
using System;
using System.Drawing;
using System.ComponentModel;

namespace EvreRex.LineChart
{
    /// <summary>
    /// <<c></ c>规模仔​​细设计线的表示
    /// </summary>
    public class PatternedLine : INotifyPropertyChanged
    {
        #region Constructor

        /// <summary>
        /// 初始化<see cref="EvreRex.LineChart.PatternedLine"/>一个新实例
        /// </summary>
        /// <param name="linePattern"></param>
        public PatternedLine(bool[] linePattern)
            : this()
        {
            LinePattern = linePattern;
        }

        #region 默认构造函数...
        /// <summary>
        /// Sixteen entries: eight drawn pixels followed by eight gaps.
        /// </summary>
        private bool[] DEFAULT_PATTERN = new bool[]
        {
            true,  true,  true,  true,  true,  true,  true,  true, 
            false, false, false, false, false, false, false, false 
        };
        /// <summary>
        /// 初始化<see cref="EvreRex.LineChart.PatternedLine"/>一个新实例
        /// </summary>
        public PatternedLine()
        {
            m_linePattern = DEFAULT_PATTERN;
            m_nextPatternIndex = 0;
        }
        #endregion
        #endregion

        #region Data
        bool[] m_linePattern;

        /// <summary>
        /// 获取或<c>boolean数组</c>模式匹配
        /// </summary>
        /// <value>Line标记</value>
        public bool[] LinePattern
        {
            get
            {
                return m_linePattern;
            }

            set
            {
                if (value != m_linePattern)
                {
                    m_linePattern = value;
                    OnPropertyChanged("LinePattern");
                }
            }
        }

        int m_nextPatternIndex;
        /// <summary>
        /// 获取或设置当前匹配的模式索引，负值从模式末尾倒数
        /// </summary>
        public int NextPatternIndex
        {
            get
            {
                return m_nextPatternIndex;
            }
            set
            {
                // The C# remainder keeps the sign of the dividend, so with a 16-entry pattern 18
                // gives 2 and -3 gives -3, which the branch below wraps to 13. The pattern must be
                // non-null and non-empty here, or the modulo throws.
                int toset = value % m_linePattern.Length;
                if (toset != m_nextPatternIndex)
                {
                    if (toset < 0)//更改索引匹配（比如前面只有一条线条，则线条的样式应该接着上条线条的样式再去判断转弯点）
                        m_nextPatternIndex = m_linePattern.Length + toset;
                    else
                        m_nextPatternIndex = toset;
                }
            }
        }
        #endregion

        #region 方法...
        /// <summary>
        /// 两个坐标点之间有多少点
        /// </summary>
        /// <param name="x0"></param>
        /// <param name="y0"></param>
        /// <param name="x1"></param>
        /// <param name="y1"></param>
        /// <returns></returns>
        public static int GetPointCount(int x0, int y0, int x1, int y1)
        {
            // int.MinValue and int.MaxValue are the off-scale markers that ValueToPosition
            // returns, so any such end makes the result int.MinValue instead of being subtracted.
            if (x0 == int.MinValue || x0 == int.MaxValue
                || y0 == int.MinValue || y0 == int.MaxValue
                || x1 == int.MinValue || x1 == int.MaxValue
                || y1 == int.MinValue || y1 == int.MaxValue)
            {
                return int.MinValue;
            }

            // The larger of the two spans is the number of steps the line takes: (0,0) to (10,4)
            // gives 10.
            return Math.Max(Math.Abs(x1 - x0), Math.Abs(y1 - y0));
        }

        /// <summary>
        /// 绘制线的模式
        /// </summary>
        /// <param name="bmp">位图宽度和高度用于确定线的长度 </param>
        /// <param name="color">要绘制的<see cref="Color"/>线。</param>
        /// <param name="x0o"></param>
        /// <param name="y0o"></param>
        /// <param name="x1o"></param>
        /// <param name="y1o"></param>
        /// <param name="bHighlighted">为<c>true</c>时陡峭的线加粗绘制。</param>
        public void DrawPatternLine(Bitmap bmp, Color color, int x0o, int y0o, int x1o, int y1o, bool bHighlighted)
        {
            // Measured on the unclipped ends, so the pattern advances by the full length even when
            // only part of the line is visible.
            int pointCount = GetPointCount(x0o, y0o, x1o, y1o);

            Point pt1 = new Point(x0o, y0o);
            Point pt2 = new Point(x1o, y1o);

            // Returns without drawing when no part of the segment lies inside the bitmap.
            if (!CohenSutherland.ClipLine(new Rectangle(0, 0, bmp.Width - 1, bmp.Height - 1), ref  pt1, ref  pt2))
                return;

            int x0 = pt1.X;
            int y0 = pt1.Y;
            int x1 = pt2.X;
            int y1 = pt2.Y;

            int currentPatternIndex = 0;
            // Steep lines are drawn with x and y swapped, so the loop always steps one pixel along
            // the longer axis.
            bool steep = Math.Abs(y1 - y0) > Math.Abs(x1 - x0);
            currentPatternIndex = NextPatternIndex;

            if (steep)
            {
                // A steep line drawn bottom to top is still walked with increasing y after the
                // swaps. The index therefore starts at the far end and counts down per pixel, and
                // any length clipped from that far end is taken off.
                if (y0o > y1o)
                {
                    NextPatternIndex += pointCount % LinePattern.Length;
                    if (x1 != x1o || y1 != y1o)
                        NextPatternIndex -= GetPointCount(x1, y1, x1o, y1o);
                }
                else
                {
                    // Otherwise the index skips the pixels clipped from the start, so the visible
                    // part keeps the phase of the whole line.
                    if (x0 != x0o || y0 != y0o)
                        NextPatternIndex += GetPointCount(x0, y0, x0o, y0o);
                }
                int temp = x0;
                x0 = y0;
                y0 = temp;

                temp = x1;
                x1 = y1;
                y1 = temp;
            }
            else
            {
                if (x0 != x0o || y0 != y0o)
                    NextPatternIndex += GetPointCount(x0, y0, x0o, y0o);
            }

            // The loop always walks left to right; the pattern direction is handled separately
            // through the index.
            if (x0 > x1)
            {
                int temp = x0;
                x0 = x1;
                x1 = temp;

                temp = y0;
                y0 = y1;
                y1 = temp;
            }

            int dx = x1 - x0;
            int dy = Math.Abs(y1 - y0);
            // Bresenham error term: it starts at half of dx, and each step subtracts dy; when it
            // goes negative, y moves one pixel and dx is added back.
            int error = dx / 2;
            int ystep = (y0 < y1) ? 1 : -1;
            int y = y0;

            for (int x = x0; x <= x1; x++)
            {
                int posX;
                int posY;
                if (steep)
                {
                    posX = y;
                    posY = x;
                }
                else
                {
                    posX = x;
                    posY = y;
                }

                if (posX >= 0 && posX <= bmp.Width - 1
                    && posY >= 0 && posY <= bmp.Height - 1)
                {
                    if (LinePattern != null)
                        if (LinePattern[(NextPatternIndex)])
                        {
                            bmp.SetPixel(posX, posY, color);
                            // Highlighting thickens only steep lines, by one pixel to the left, or
                            // by one pixel up when the line touches the left edge.
                            if (bHighlighted)
                            {
                                if (steep)
                                {
                                    if (posX - 1 >= 0)
                                        bmp.SetPixel(posX - 1, posY, color);
                                    else if (posY - 1 >= 0)
                                        bmp.SetPixel(posX, posY - 1, color);
                                }
                            }
                        }

                    error = error - dy;
                    if (error < 0)
                    {
                        y += ystep;
                        error += dx;
                    }

                    if (steep && y0o > y1o)
                        NextPatternIndex--;
                    else
                        NextPatternIndex++;
                }
            }
            // Leaves the phase at the start index plus the whole unclipped length, wrapped by the
            // setter, whatever clipping or direction did inside the loop.
            NextPatternIndex = currentPatternIndex + pointCount;
        }
        #endregion

        #region INotifyPropertyChanged Members
        /// <summary>
        /// 当属性值发生变化时引发。
        /// </summary>
        public event PropertyChangedEventHandler PropertyChanged;
        /// <summary>
        /// 引发<see cref="PropertyChanged"/>事件。
        /// </summary>
        /// <param name="sPropertyName"></param>
        protected virtual void OnPropertyChanged(string sPropertyName)
        {
            if (PropertyChanged != null)
                PropertyChanged(this, new PropertyChangedEventArgs(sPropertyName));
        }
        #endregion
    }
}
