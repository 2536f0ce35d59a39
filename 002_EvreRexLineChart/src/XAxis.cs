/*
 * Draws a horizontal axis along the bottom of the plot: its baseline and ticks, vertical grid and
 * limit lines that rise GetSize() pixels above it, shaded regions with captions, tick and limit
 * labels, a pointer marker and a centered description. Each Draw*Core override reads the axis
 * origin from GetLocation() and its span from GetLength(), and maps values to pixels with
 * ValueToPosition, so they all share one coordinate frame. Every label goes through
 * drawTickAndLabel, which lays text out horizontally or vertically depending on
 * GetLabelsOrientation().
 */
using System;
using System.Drawing;

namespace EvreRex.LineChart
{
    /// <summary>
    /// Horizontal axis drawn below the plot area; each subclass decides which data items are
    /// visible through GetDataItemBounds.
    /// </summary>
    public abstract class XAxis : Axis
    {
        internal abstract void GetDataItemBounds(DataItemCollection aItems, out int aFirst, out int aLast);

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
        /// The baseline runs right from the origin for GetLength() pixels at a fixed Y, and ticks
        /// hang below it because screen Y grows downward; with origin (50, 300) and MajorTickLength
        /// 5, each major tick spans Y 300 to 305.
        /// </summary>
        internal override void DrawAxisCore(Graphics g)
        {
            using (Pen lLinePen = new Pen(Color))
            {
                Point lOrigin = GetLocation();
                int lLength = GetLength();

                g.DrawLine(lLinePen, lOrigin.X, lOrigin.Y, lOrigin.X + lLength, lOrigin.Y);


                int lOrigY = lOrigin.Y; ;
                int lExtendedY = lOrigY + MajorTickLength;
                int lMinorExtended = lOrigY + MinorTickLength;
                int lCoord;

                foreach (AxisTick itemTick in GetOriginalMajorTickMarks())
                {
                    lCoord = itemTick.GetPosition();
                    g.DrawLine(lLinePen, lCoord, lOrigY, lCoord, lExtendedY);
                }
                // The integers from GetMajorTickCountList are X positions that get the shorter
                // MinorTickLength tick.
                foreach (int ll1 in GetMajorTickCountList())
                {
                    g.DrawLine(lLinePen, ll1, lOrigY, ll1, lMinorExtended);
                }
            }
        }

        internal override void DrawGridLinesCore(Graphics g)
        {
            using (Pen gridLinesPen = new Pen(GridColor))
            {
                int lCoord;
                int lY;
                int lHeightOfYAxis;
                int lXStart;

                Point lOrigin = GetLocation();
                lY = lOrigin.Y;
                // GetSize() is the plot height, so subtracting it from the axis Y gives the top
                // edge: axis Y 300 and size 200 put the top of each grid line at Y 100.
                lHeightOfYAxis = lY - GetSize();
                lXStart = GetLocation().X;

                foreach (AxisTick itemTick in GetOriginalMajorTickMarks())
                {
                    lCoord = itemTick.GetPosition();
                    // A tick lying exactly at the axis start X gets no grid line.
                    if (lCoord != lXStart)
                    {
                        g.DrawLine(gridLinesPen, lCoord, lY, lCoord, lHeightOfYAxis);
                    }
                }
            }
        }

        /// <summary>
        /// Each limit line that has a value is drawn as a full-height vertical line in its own
        /// color and width; unlike the limit labels, these lines are not filtered to the axis span.
        /// </summary>
        internal override void DrawLimitLinesCore(Graphics g)
        {
            if (LimitLines == null)
            {
                return;
            }

            int lCoord;
            int lY = GetLocation().Y;
            int lHeightOfYAxis = lY - GetSize();

            foreach (LimitLine line in LimitLines)
            {
                if (line.GetLimitValue() != null)
                {
                    using (Pen upperLine = new Pen(line.Color, (float)line.Width))
                    {
                        lCoord = ValueToPosition(line.GetLimitValue());
                        g.DrawLine(upperLine, lCoord, lY, lCoord, lHeightOfYAxis);
                    }
                }
            }
        }

        internal override void DrawRegionsCore(Graphics g)
        {
            if (Regions == null)
            {
                return;
            }

            int lX, lY;
            int lWidth;
            int lHeight = GetSize();

            Point lOrigin = GetLocation();
            // Regions fill the whole plot height, from the top edge down to the axis line.
            lY = lOrigin.Y - lHeight;

            foreach (Region rou in Regions)
            {
                if (rou.StartValue != null && rou.EndValue != null)
                {
                    lX = ValueToPosition(rou.StartValue);
                    // Width is the pixel distance between the two values: a start at X 120 and an
                    // end at X 180 give a width of 60.
                    lWidth = ValueToPosition(rou.EndValue) - lX;
                    // A region is drawn only if it overlaps the range from 0 to the cached axis
                    // width; regions lying fully off either side are skipped.
                    if (lX <= GetCachedAxisSize().X && lX + lWidth >= 0)
                    {
                        using (Brush mixer = new SolidBrush(rou.BackColor))
                        {
                            g.FillRectangle(mixer, lX, lY, lWidth, lHeight);
                        }

                        using (Brush solidBrush = new SolidBrush(rou.ForeColor))
                        {
                            // GetLabelPoint places the measured caption inside the region
                            // rectangle according to the region's Alignment.
                            Point mPoint = GetLabelPoint(g.MeasureString(rou.Text, rou.Font), rou.Alignment,
                                new Rectangle(lX, lY, lWidth, lHeight));

                            g.DrawString(rou.Text, rou.Font, solidBrush, mPoint.X, mPoint.Y);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Tick labels use the axis color with no background; limit labels are drawn afterwards in
        /// their own colors, so they paint over any tick label at the same spot.
        /// </summary>
        internal override void DrawLabelsCore(Graphics g)
        {
            foreach (AxisTick itemTick in GetOriginalMajorTickMarks())
            {
                drawTickAndLabel(g, itemTick, Color, Color.Empty, false);
            }
            {
                Point lOrigin = GetLocation();
                int lXStart = lOrigin.X;
                int lCoord;
                int lXEnd = lXStart + GetLength();

                foreach (LimitLine item in this.LimitLines)
                {
                    lCoord = ValueToPosition(item.GetLimitValue());
                    // A limit label is shown only when DisplayLabel is set and its position lies
                    // between the start X and start X plus GetLength(), both ends included.
                    if (lCoord >= lXStart && lCoord <= lXEnd && item.DisplayLabel)
                    {
                        drawTickAndLabel(g, new AxisTick(lCoord, item.GetLimitValue()), item.LabelForegroundColor, item.LabelBackgroundColor, true);
                    }
                }
            }
        }

        /// <summary>
        /// index is a pixel X position; it is converted back to a value so the marker shows the
        /// value under that point, drawn with a background.
        /// </summary>
        internal override void DrawMarkerCore(Graphics g, int index, Color aForeColor, Color aBackgroundColor)
        {
            drawTickAndLabel(g, new AxisTick(index, PositionToValue(index)), aForeColor, aBackgroundColor, true);
        }

        /// <summary>
        /// An empty formatted value draws nothing. Orientation 0 lays the text out horizontally;
        /// any other value draws it vertically with GetLabelFormat and the original font.
        /// </summary>
        internal void drawTickAndLabel(Graphics g, AxisTick item, Color aColor, Color aBackgroundColor, bool DrawBackColor)
        {
            using (Brush lBrush = new SolidBrush(aColor))
            {
                string dateTest = FormatValue(item.GetValue());
                if (dateTest != String.Empty)
                {
                    switch (GetLabelsOrientation())
                    {
                        case 0:
                            {
                                Font drawFont = Font;
                                SizeF lSize = g.MeasureString(dateTest, drawFont);
                                // The text is centered on the tick and starts 3 pixels below the
                                // tick's end: a tick at X 200, text 40 pixels wide, axis Y 300 and
                                // MajorTickLength 5 put the label at (180, 308).
                                float lLeft = item.GetPosition() - lSize.Width / 2;
                                Point lOrigin = GetLocation();
                                float lTop = lOrigin.Y + MajorTickLength + 3;

                                if (DrawBackColor && aBackgroundColor != Color.Empty)
                                {
                                    using (Brush backBrush = new SolidBrush(aBackgroundColor))
                                    {
                                        int statis = 3;
                                        // The background extends 3 pixels past the text on each
                                        // side horizontally.
                                        g.FillRectangle(backBrush, (int)lLeft - statis, (int)lTop, (int)lSize.Width + 2 * statis, (int)lSize.Height);
                                    }
                                }

                                g.DrawString(dateTest, drawFont, lBrush, lLeft, lTop);
                                break;
                            }
                        default:
                            {
                                Font drawFont = GetOriginalFont();
                                SizeF lSize = g.MeasureString(dateTest, drawFont);
                                // Measured width and height swap roles because the text runs
                                // vertically: it is centered on the tick by its height, and the
                                // top is pushed down by the text width.
                                float lLeft = item.GetPosition() - lSize.Height / 2;
                                float lTop = GetLocation().Y + MajorTickLength + 3 + lSize.Width;

                                if (DrawBackColor && aBackgroundColor != Color.Empty)
                                {
                                    using (Brush backBrush = new SolidBrush(aBackgroundColor))
                                    {
                                        // The background box starts one text width above lTop,
                                        // covering the vertical text without padding.
                                        g.FillRectangle(backBrush, (int)lLeft, (int)(lTop - lSize.Width), (int)lSize.Height, (int)lSize.Width);
                                    }
                                }

                                g.DrawString(dateTest, drawFont, lBrush, lLeft, lTop, GetLabelFormat());
                                break;
                            }
                    }
                }
            }
        }

        internal override void DrawDescriptionCore(Graphics g)
        {
            using (Brush lBrush = new SolidBrush(Color))
            {
                Font usingFont = Font;
                SizeF size = g.MeasureString(Description, usingFont);
                Point origin = GetLocation();

                // The description is centered under the axis span and sits 3 pixels above the
                // bottom of the cached axis area: origin X 50, length 400 and text 100 pixels wide
                // give a left edge at X 200.
                float lLeft = (float)(origin.X + (GetLength() - size.Width) / 2);
                float lTop = (float)(GetCachedAxisSize().Y - size.Height - 3);

                g.DrawString(Description, Font, lBrush, lLeft, lTop);
            }
        }
    }
}
