/*
 * Draws a vertical value axis that stands on the left or right of the plot, with horizontal grid
 * and limit lines, shaded regions, tick and limit labels, a pointer marker and a description. The
 * Position property drives every drawing method: Left places the axis at the origin X with ticks
 * and labels extending left, while Right places it GetSize() pixels further right with everything
 * mirrored outward. Changes to Position are made under the shared drawing lock and announced
 * through PropertyChanged. Screen Y grows downward, so the axis runs from the origin Y up to
 * origin Y minus GetLength().
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Threading;

namespace EvreRex.LineChart
{
    /// <summary>
    /// Side of the plot area on which the axis, its ticks and its labels are drawn.
    /// </summary>
    public enum YPosition
    {
        Left = 0,
        Right = 1
    }

    public abstract class YAxis : Axis
    {
        /// <summary>
        /// Starts at Left, the zero value of YPosition, which is also the value ResetPosition
        /// restores and ShouldSerializePosition treats as the default.
        /// </summary>
        private YPosition position;

        public YAxis()
        { }

        internal YAxis(ChartBase a)
            : base(a)
        { }

        internal YAxis(int a, int b, int c, ChartBase d)
            : base(a, b, c, d)
        { }

        public virtual YPosition Position
        {
            get
            {
                return this.position;
            }
            set
            {
                // Assigning the current value does nothing and raises no event.
                if (this.position != value)
                {
                    // The lock object may be null, so Monitor.Enter and Exit are called by hand
                    // instead of a lock statement; the change event is raised while the lock is
                    // held, so handlers run inside it.
                    if (m_DrawingExclusiveLock != null)
                    {
                        System.Threading.Monitor.Enter(m_DrawingExclusiveLock);
                    }
                    try
                    {
                        this.position = value;
                        this.OnPropertyChanged(new PropertyChangedEventArgs("Position"));
                    }
                    finally
                    {
                        if (m_DrawingExclusiveLock != null)
                        {
                            System.Threading.Monitor.Exit(m_DrawingExclusiveLock);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Follows the designer ShouldSerialize/Reset convention: Position is written out only when
        /// it differs from Left.
        /// </summary>
        protected virtual bool ShouldSerializePosition()
        {
            return !(this.Position == YPosition.Left);
        }

        protected virtual void ResetPosition()
        {
            this.Position = YPosition.Left;
        }

        /// <summary>
        /// In this class GetLength() is the vertical extent and GetSize() the horizontal one,
        /// so the right axis sits at origin X plus the height.
        /// </summary>
        internal override void DrawAxisCore(Graphics g)
        {
            using (Pen lLinePen = new Pen(Color))
            {
                Point lOrigin = GetLocation();
                int lLength = GetLength();
                int lHeight = GetSize();
                switch (Position)
                {
                    case YPosition.Left:
                    default:
                        g.DrawLine(lLinePen, lOrigin.X, lOrigin.Y, lOrigin.X, lOrigin.Y - lLength);
                        break;
                    case YPosition.Right:
                        g.DrawLine(lLinePen, lOrigin.X + lHeight, lOrigin.Y, lOrigin.X + lHeight, lOrigin.Y - lLength);
                        break;
                }

                int lOrigX;
                int lExtended;
                int lMinorExtended;
                // Major ticks stick out away from the plot, to the left of a left axis and to the
                // right of a right axis; with origin X 60 and MajorTickLength 5, a left axis draws
                // major ticks from X 60 to 55.
                switch (Position)
                {
                    case YPosition.Left:
                    default:
                        lOrigX = lOrigin.X;
                        lExtended = lOrigX - MajorTickLength;
                        lMinorExtended = lOrigX - MinorTickLength;
                        break;
                    case YPosition.Right:
                        lOrigX = lOrigin.X + lHeight;
                        lExtended = lOrigX + MajorTickLength;
                        lMinorExtended = lOrigX + MinorTickLength;
                        break;
                }

                int lCoord;

                foreach (AxisTick itemTick in GetOriginalMajorTickMarks())
                {
                    lCoord = itemTick.GetPosition();
                    g.DrawLine(lLinePen, lOrigX, lCoord, lExtended, lCoord);
                }
                // The integers from GetMajorTickCountList are Y positions that get the shorter
                // MinorTickLength tick.
                foreach (int ll in GetMajorTickCountList())
                {
                    g.DrawLine(lLinePen, lOrigX, ll, lMinorExtended, ll);
                }
            }
        }

        internal override void DrawGridLinesCore(Graphics g)
        {
            using (Pen gridLinesPen = new Pen(GridColor))
            {
                int lY;
                int lXStart;
                int lXEnd;
                int lCoord;

                Point lOrigin = GetLocation();
                lXStart = lOrigin.X;
                // Grid lines span the plot width starting at the origin X, whichever side the axis
                // is on.
                lXEnd = lXStart + GetSize();
                lY = GetLocation().Y;

                foreach (AxisTick itemTick in GetOriginalMajorTickMarks())
                {
                    lCoord = itemTick.GetPosition();
                    // A tick lying exactly at the origin Y gets no grid line.
                    if (lCoord != lY)
                    {
                        g.DrawLine(gridLinesPen, lXStart, lCoord, lXEnd, lCoord);
                    }
                }
            }
        }

        /// <summary>
        /// Each limit line that has a value is drawn across the full plot width in its own color
        /// and width, without checking whether it falls on the axis span.
        /// </summary>
        internal override void DrawLimitLinesCore(Graphics g)
        {
            if (LimitLines == null)
            {
                return;
            }

            int lCoord;
            int lXStart = GetLocation().X;
            int lXEnd = lXStart + GetSize();

            foreach (LimitLine item in LimitLines)
            {
                if (item.GetLimitValue() != null)
                {
                    using (Pen ll = new Pen(item.Color, (float)item.Width))
                    {
                        lCoord = ValueToPosition(item.GetLimitValue());
                        g.DrawLine(ll, lXStart, lCoord, lXEnd, lCoord);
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
            int lWidth = GetSize();
            int lHeight;

            Point lOrigin = GetLocation();
            lX = lOrigin.X;

            foreach (Region aRegion in Regions)
            {
                if (aRegion.StartValue != null && aRegion.EndValue != null)
                {
                    // The top edge comes from EndValue and the height from StartValue's position
                    // minus it, so the height is positive when EndValue maps higher on screen; an
                    // end at Y 80 and a start at Y 140 give a band 60 pixels tall starting at Y
                    // 80.
                    lY = ValueToPosition(aRegion.EndValue);
                    lHeight = ValueToPosition(aRegion.StartValue) - lY;
                    // Regions lying wholly below the cached axis height or wholly above Y 0 are
                    // skipped.
                    if (lY <= GetCachedAxisSize().Y && lY + lHeight >= 0)
                    {
                        using (Brush solidBrush = new SolidBrush(aRegion.BackColor))
                        {
                            g.FillRectangle(solidBrush, lX, lY, lWidth, lHeight);
                        }

                        using (Brush solidBrush = new SolidBrush(aRegion.ForeColor))
                        {
                            Point mPoint = GetLabelPoint(g.MeasureString(aRegion.Text, aRegion.Font), aRegion.Alignment,
                                new Rectangle(lX, lY, lWidth, lHeight));
                            g.DrawString(aRegion.Text, aRegion.Font, solidBrush, mPoint.X, mPoint.Y);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Tick labels are drawn first, in the axis color without background; limit labels come
        /// afterwards, so they paint over them.
        /// </summary>
        internal override void DrawLabelsCore(Graphics g)
        {
            foreach (AxisTick tic in GetOriginalMajorTickMarks())
            {
                drawTickAndLabel(g, tic, Color, Color.Empty, false);
            }
            {
                int lYStart = GetLocation().Y;
                int lYEnd = lYStart - GetLength();
                int lCoord;

                foreach (LimitLine item in this.LimitLines)
                {
                    lCoord = ValueToPosition(item.GetLimitValue());
                    // Because Y grows downward, the span runs from origin Y down to origin Y minus
                    // GetLength(); with origin Y 300 and length 250, a limit label is drawn only
                    // for positions 50 to 300, and only when DisplayLabel is set.
                    if (lCoord <= lYStart && lCoord >= lYEnd && item.DisplayLabel)
                    {
                        drawTickAndLabel(g, new AxisTick(lCoord, item.GetLimitValue()), item.LabelForegroundColor, item.LabelBackgroundColor, true);
                    }
                }
            }
        }

        /// <summary>
        /// index is a pixel Y position, converted back to a value so the marker shows the value at
        /// that height.
        /// </summary>
        internal override void DrawMarkerCore(Graphics g, int index, Color aForeColor, Color aBackgroundColor)
        {
            drawTickAndLabel(g, new AxisTick(index, PositionToValue(index)), aForeColor, aBackgroundColor, true);
        }

        /// <summary>
        /// An empty formatted value draws nothing. Unlike in the horizontal axis, the background
        /// here is filled whenever DrawBackColor is true, without testing for Color.Empty.
        /// </summary>
        internal void drawTickAndLabel(Graphics g, AxisTick item, Color aColor, Color aBackgroundColor, bool DrawBackColor)
        {
            using (Brush lBrush = new SolidBrush(aColor))
            {
                string dateTest = FormatValue(item.GetValue());
                if (dateTest != String.Empty)
                {
                    float lLeft, lTop;
                    Font drawFont;

                    switch (GetLabelsOrientation())
                    {
                        case 0:
                            {
                                drawFont = Font;
                                SizeF lSize = g.MeasureString(dateTest, drawFont);
                                switch (Position)
                                {
                                    case YPosition.Left:
                                    default:
                                        // On the left, the label's right edge ends 3 pixels beyond
                                        // the tick tip: with X 60, MajorTickLength 5 and text 30
                                        // pixels wide, the label starts at X 22.
                                        lLeft = GetLocation().X - MajorTickLength - 3 - lSize.Width;
                                        break;
                                    case YPosition.Right:
                                        // On the right, the label starts 3 pixels past the tick
                                        // tip of an axis placed GetSize() pixels right of the
                                        // origin.
                                        lLeft = GetLocation().X + this.GetSize() + MajorTickLength + 3;
                                        break;
                                }
                                // Centers the label vertically on the tick.
                                lTop = item.GetPosition() - lSize.Height / 2;

                                if (DrawBackColor)
                                {
                                    using (Brush backBrush = new SolidBrush(aBackgroundColor))
                                    {
                                        // The background covers exactly the measured text box,
                                        // with no padding.
                                        g.FillRectangle(backBrush, (int)lLeft, (int)lTop, (int)lSize.Width, (int)lSize.Height);
                                    }
                                }

                                g.DrawString(dateTest, drawFont, lBrush, lLeft, lTop); 
                                break;
                            }
                        default:
                            {
                                // For vertical text, measured width and height swap roles, so the
                                // horizontal offset uses the text height.
                                drawFont = GetOriginalFont();
                                SizeF lSize = g.MeasureString(dateTest, drawFont);
                                switch (Position)
                                {
                                    case YPosition.Left:
                                    default:
                                        lLeft = GetLocation().X - MajorTickLength - 3 - lSize.Height;
                                        break;
                                    case YPosition.Right:
                                        lLeft = GetLocation().X + this.GetSize() + MajorTickLength + 3;
                                        break;
                                }
                                // The text is centered on the tick along its length: a tick at Y
                                // 150 and text 40 pixels wide give lTop 170.
                                lTop = item.GetPosition() + lSize.Width / 2;

                                if (DrawBackColor)
                                {
                                    using (Brush backBrush = new SolidBrush(aBackgroundColor))
                                    {
                                        int statis = 3;
                                        // The background runs from one text width plus 3 pixels
                                        // above lTop down to 3 pixels below it; for lTop 170 and
                                        // width 40, that covers Y 127 to 173.
                                        g.FillRectangle(backBrush, (int)lLeft, (int)(lTop - lSize.Width - statis), (int)lSize.Height, (int)lSize.Width + 2 * statis);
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
            // The description is drawn only when running on Windows CE; on any other platform this
            // method draws nothing.
            if (System.Environment.OSVersion.Platform == PlatformID.WinCE)
            {
                using (Brush lBrush = new SolidBrush(Color))
                {
                    Font usingFont = GetOriginalFont();
                    SizeF size = g.MeasureString(Description, usingFont);
                    Point origin = GetLocation();
                    float lTop;
                    // lTop holds the X coordinate and lLeft the Y coordinate, as the DrawString
                    // call shows: a left axis puts the text at X 3, and a right axis puts it the
                    // text height plus 3 pixels in from the cached axis width.
                    switch (Position)
                    {
                        case YPosition.Left:
                        default:
                            lTop = 3;
                            break;
                        case YPosition.Right:
                            lTop = (float)(GetCachedAxisSize().X - size.Height - 3);
                            break;
                    }
                    // The Y position is origin Y minus half the length left over after the text:
                    // origin Y 300, length 250 and text 50 pixels wide give Y 200.
                    float lLeft = (float)(origin.Y - (GetLength() - size.Width) / 2);
                    g.DrawString(Description, usingFont, lBrush, lTop, lLeft, GetLabelFormat());
                }
            }
        }
    }
}
