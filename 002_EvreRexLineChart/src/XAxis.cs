using System;
using System.Drawing;

namespace EvreRex.LineChart
{
    /// <summary>
    /// Horizontal axis drawn below the plot area; each subclass decides which data items are
    /// visible through getVisibleRange.
    /// </summary>
    public abstract class XAxis : Axis
    {
        /// <summary>
        /// Reports the first and last index of aItems that fall inside the visible range, through
        /// the two out parameters.
        /// </summary>
        internal abstract void getVisibleRange(DataItemCollection aItems, out int aFirst, out int aLast);

        public XAxis()
        {
        }

        /// <summary>Used only internally</summary>
        internal XAxis(ChartBase a)
            : base(a)
        {
        }
        /// <summary>Used only internally</summary>
        internal XAxis(int i, int m, int n, ChartBase parent)
            : base(i, m, n, parent)
        {
        }

        /// <summary>
        /// Draws the axis line from the origin to the right, then major and minor ticks hanging
        /// downward from it.
        /// </summary>
        internal override void drawStaticAxisLine(Graphics g)
        {
            using (Pen lLinePen = new Pen(Color))
            {
                Point lOrigin = Origin;
                int lLength = LengthOfXAxis();

                g.DrawLine(lLinePen, lOrigin.X, lOrigin.Y, lOrigin.X + lLength, lOrigin.Y);


                int lOrigY = lOrigin.Y; ;
                // Screen Y grows downward, so adding the tick length puts the ticks below the axis
                // line.
                int lExtendedY = lOrigY + MajorTickLength;
                int lMinorExtended = lOrigY + MinorTickLength;
                int lCoord;

                foreach (t itemTick in getAbscissae())
                {
                    lCoord = itemTick.dr();
                    g.DrawLine(lLinePen, lCoord, lOrigY, lCoord, lExtendedY);
                }
                foreach (int ll1 in minorCoords())
                {
                    g.DrawLine(lLinePen, ll1, lOrigY, ll1, lMinorExtended);
                }
            }
        }

        /// <summary>
        /// Vertical grid lines run upward from the axis to the top of the vertical axis.
        /// </summary>
        internal override void drawGridLines(Graphics g)
        {
            using (Pen gridLinesPen = new Pen(GridColor))
            {
                int lCoord;
                int lY;
                int lHeightOfYAxis;
                int lXStart;

                Point lOrigin = Origin;
                lY = lOrigin.Y;
                // This holds a screen Y, not a height: for origin Y 200 and height 150 the lines
                // end at Y 50.
                lHeightOfYAxis = lY - HeightOfYAxis();
                lXStart = Origin.X;

                foreach (t itemTick in getAbscissae())
                {
                    lCoord = itemTick.dr();
                    // Skips a tick sitting on the origin, so no grid line is drawn over the
                    // vertical axis line.
                    if (lCoord != lXStart)
                    {
                        g.DrawLine(gridLinesPen, lCoord, lY, lCoord, lHeightOfYAxis);
                    }
                }
            }
        }

        /// <summary>
        /// Draws one full-height vertical line for each limit line that has a value; this method
        /// returns early when the list is null.
        /// </summary>
        internal override void drawLimitLines(Graphics g)
        {
            if (LimitLines == null)
            {
                return;
            }

            int lCoord;
            int lY = Origin.Y;
            int lHeightOfYAxis = lY - HeightOfYAxis();

            foreach (LimitLine line in LimitLines)
            {
                if (line.Value != null)
                {
                    using (Pen upperLine = new Pen(line.Color, (float)line.Width))
                    {
                        // The pen is created per line because each limit line carries its own
                        // color and width.
                        lCoord = xPixel(line.Value);
                        g.DrawLine(upperLine, lCoord, lY, lCoord, lHeightOfYAxis);
                    }
                }
            }
        }

        /// <summary>
        /// Fills each region between P1 and P2 across the full plot height and writes its text
        /// aligned inside it.
        /// </summary>
        internal override void drawRegions(Graphics g)
        {
            if (Regions == null)
            {
                return;
            }

            int lX, lY;
            int lWidth;
            int lHeight = HeightOfYAxis();

            Point lOrigin = Origin;
            lY = lOrigin.Y - lHeight;

            foreach (Region rou in Regions)
            {
                if (rou.P1 != null && rou.P2 != null)
                {
                    lX = xPixel(rou.P1);
                    // The width comes out negative when P2 maps to the left of P1.
                    lWidth = xPixel(rou.P2) - lX;
                    // Regions lying wholly outside the control width are skipped; partly visible
                    // ones are still drawn and clipped by the graphics.
                    if (lX <= Size.X && lX + lWidth >= 0)
                    {
                        using (Brush mixer = new SolidBrush(rou.BackColor))
                        {
                            g.FillRectangle(mixer, lX, lY, lWidth, lHeight);
                        }

                        using (Brush solidBrush = new SolidBrush(rou.ForeColor))
                        {
                            Point mPoint = CalcAlignPoint(g.MeasureString(rou.Text, rou.Font), rou.Alignment,
                                new Rectangle(lX, lY, lWidth, lHeight));

                            g.DrawString(rou.Text, rou.Font, solidBrush, mPoint.X, mPoint.Y);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Draws the regular tick labels first, then the labels of limit lines, so limit labels
        /// land on top.
        /// </summary>
        internal override void drawTicksAndTickLabels(Graphics g)
        {
            foreach (t itemTick in getAbscissae())
            {
                drawTickAndLabel(g, itemTick, Color, Color.Empty, false);
            }
            {
                Point lOrigin = Origin;
                int lXStart = lOrigin.X;
                int lCoord;
                int lXEnd = lXStart + LengthOfXAxis();

                // Unlike drawLimitLines this loop has no null check, so LimitLines must not be
                // null here.
                foreach (LimitLine item in this.LimitLines)
                {
                    lCoord = xPixel(item.Value);
                    // Only limit lines inside the axis span, with DisplayLabel set, get a label.
                    if (lCoord >= lXStart && lCoord <= lXEnd && item.DisplayLabel)
                    {
                        drawTickAndLabel(g, new t(lCoord, item.Value), item.LabelForegroundColor, item.LabelBackgroundColor, true);
                    }
                }
            }
        }

        /// <summary>
        /// Draws the label of one sample with the given colors and a background box.
        /// </summary>
        internal override void drawValueHighlight(Graphics g, int index, Color aForeColor, Color aBackgroundColor)
        {
            drawTickAndLabel(g, new t(index, sampleValue(index)), aForeColor, aBackgroundColor, true);
        }

        /// <summary>
        /// Draws one tick label under the axis, centred on the tick; an empty formatted label draws
        /// nothing.
        /// </summary>
        internal void drawTickAndLabel(Graphics g, t item, Color aColor, Color aBackgroundColor, bool DrawBackColor)
        {
            using (Brush lBrush = new SolidBrush(aColor))
            {
                string dateTest = formatLabel(item.dt());
                if (dateTest != String.Empty)
                {
                    switch (LabelRotation)
                    {
                        case 0:
                            {
                                Font drawFont = Font;
                                SizeF lSize = g.MeasureString(dateTest, drawFont);
                                // Centres the text on the tick: a 40 pixel wide label at X 100
                                // starts at X 80.
                                float lLeft = item.dr() - lSize.Width / 2;
                                Point lOrigin = Origin;
                                // The 3 pixel gap keeps the text clear of the major tick.
                                float lTop = lOrigin.Y + MajorTickLength + 3;

                                if (DrawBackColor && aBackgroundColor != Color.Empty)
                                {
                                    using (Brush backBrush = new SolidBrush(aBackgroundColor))
                                    {
                                        // Widens the background box by 3 pixels on each side of
                                        // the text.
                                        int statis = 3;
                                        g.FillRectangle(backBrush, (int)lLeft - statis, (int)lTop, (int)lSize.Width + 2 * statis, (int)lSize.Height);
                                    }
                                }

                                g.DrawString(dateTest, drawFont, lBrush, lLeft, lTop);
                                break;
                            }
                        // Any nonzero rotation uses the rotated font, so width and height swap
                        // roles in the layout.
                        default:
                            {
                                Font drawFont = rotFont();
                                SizeF lSize = g.MeasureString(dateTest, drawFont);
                                float lLeft = item.dr() - lSize.Height / 2;
                                // The rotated text is anchored at its lower end, so the top is
                                // pushed down by the text length.
                                float lTop = Origin.Y + MajorTickLength + 3 + lSize.Width;

                                if (DrawBackColor && aBackgroundColor != Color.Empty)
                                {
                                    using (Brush backBrush = new SolidBrush(aBackgroundColor))
                                    {
                                        g.FillRectangle(backBrush, (int)lLeft, (int)(lTop - lSize.Width), (int)lSize.Height, (int)lSize.Width);
                                    }
                                }

                                g.DrawString(dateTest, drawFont, lBrush, lLeft, lTop, rotMat());
                                break;
                            }
                    }
                }
            }
        }

        /// <summary>
        /// Centres the description under the axis, 3 pixels above the bottom edge of the control.
        /// </summary>
        internal override void addDescription(Graphics g)
        {
            using (Brush lBrush = new SolidBrush(Color))
            {
                Font usingFont = Font;
                SizeF size = g.MeasureString(Description, usingFont);
                Point origin = Origin;

                float lLeft = (float)(origin.X + (LengthOfXAxis() - size.Width) / 2);
                float lTop = (float)(Size.Y - size.Height - 3);

                g.DrawString(Description, Font, lBrush, lLeft, lTop);
            }
        }
    }
}
