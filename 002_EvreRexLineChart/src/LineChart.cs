using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

[assembly: System.Runtime.CompilerServices.InternalsVisibleTo("EvreRex.LineChart.Tests")]

namespace EvreRex.LineChart
{
    /// <summary>
    /// Line chart control: draws the series of <see cref="ChartData"/> against one X axis and the Y
    /// axes of <see cref="YAxes"/>, with their regions, grid lines, limit lines, ticks, labels and
    /// descriptions; a drag pans or zooms as <see cref="MouseMode"/> says.
    /// </summary>
    public class LineChart : ChartBase
    {
        /// <summary>
        /// Held while drawing. The axes, collections, limit lines and regions read this field by
        /// name, through reflection, and take it in their setters.
        /// </summary>
        private object m_DrawingExclusiveLock = new object();
        private DataSeriesCollection m_ChartData;
        private XAxis m_XAxis;
        private readonly YAxisCollection m_YAxes = new YAxisCollection();
        private bool m_bBulletsVisible;
        private MouseMode m_MouseMode = MouseMode.Scroll;
        private ScrollDirection m_ScrollDirection = ScrollDirection.Both;
        private Rectangle m_PlotArea;
        private readonly Dictionary<DataSeries, int[]> m_VisibleItems = new Dictionary<DataSeries, int[]>();
        private bool m_bMouseIsDown;
        private Point m_MouseDown;
        private Point m_MouseLast;
        private Rectangle m_ZoomRectangle = Rectangle.Empty;
        private bool m_bHighlight;
        private Point m_HighlightPoint;

        /// <summary>
        /// Occurs when a property of the chart has changed.
        /// </summary>
        public event PropertyChangedEventHandler PropertyChanged;

        public LineChart()
        {
            SetStyle(ControlStyles.UserPaint | ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer
                | ControlStyles.ResizeRedraw | ControlStyles.SupportsTransparentBackColor, true);
            m_YAxes.setYAxisParent(this);
            m_YAxes.PropertyChanged += new PropertyChangedEventHandler(OnPartPropertyChanged);
            ChartData = new DataSeriesCollection();
        }

        /// <summary>
        /// Gets or sets the data series drawn by the chart.
        /// </summary>
        public DataSeriesCollection ChartData
        {
            get { return m_ChartData; }
            set
            {
                if (m_ChartData == value)
                    return;
                lock (m_DrawingExclusiveLock)
                {
                    if (m_ChartData != null)
                    {
                        m_ChartData.PropertyChanged -= new PropertyChangedEventHandler(OnPartPropertyChanged);
                        m_ChartData.SetCurrentChart(null);
                    }
                    m_ChartData = value;
                    if (m_ChartData != null)
                    {
                        m_ChartData.SetCurrentChart(this);
                        m_ChartData.PropertyChanged += new PropertyChangedEventHandler(OnPartPropertyChanged);
                    }
                }
                OnPropertyChanged("ChartData");
            }
        }

        /// <summary>
        /// Gets or sets the horizontal axis.
        /// </summary>
        public XAxis XAxis
        {
            get { return m_XAxis; }
            set
            {
                if (m_XAxis == value)
                    return;
                lock (m_DrawingExclusiveLock)
                {
                    if (m_XAxis != null)
                    {
                        m_XAxis.PropertyChanged -= new PropertyChangedEventHandler(OnPartPropertyChanged);
                        m_XAxis.SetChartBase(null);
                    }
                    m_XAxis = value;
                    if (m_XAxis != null)
                    {
                        m_XAxis.SetChartBase(this);
                        m_XAxis.PropertyChanged += new PropertyChangedEventHandler(OnPartPropertyChanged);
                    }
                }
                OnPropertyChanged("XAxis");
            }
        }

        /// <summary>
        /// Gets the vertical axes. A series is drawn against its own <see cref="DataSeries.YAxis"/>,
        /// or against the first of these.
        /// </summary>
        public YAxisCollection YAxes
        {
            get { return m_YAxes; }
        }

        /// <summary>
        /// Gets or sets whether each point is marked with its series' bullet.
        /// </summary>
        public bool BulletsVisible
        {
            get { return m_bBulletsVisible; }
            set
            {
                if (m_bBulletsVisible != value)
                {
                    m_bBulletsVisible = value;
                    OnPropertyChanged("BulletsVisible");
                }
            }
        }

        /// <summary>
        /// Gets or sets what a drag on the chart does.
        /// </summary>
        public MouseMode MouseMode
        {
            get { return m_MouseMode; }
            set { m_MouseMode = value; }
        }

        /// <summary>
        /// Gets or sets along which axes <see cref="MouseMode.Scroll"/> moves the view.
        /// </summary>
        public ScrollDirection ScrollDirection
        {
            get { return m_ScrollDirection; }
            set { m_ScrollDirection = value; }
        }

        /// <summary>
        /// Gets the plot area of the last layout, bounded by the axes.
        /// </summary>
        internal Rectangle PlotArea
        {
            get { return m_PlotArea; }
        }

        internal override void UpdateVisibleItemsCache()
        {
            lock (m_DrawingExclusiveLock)
            {
                m_VisibleItems.Clear();
                if (m_XAxis == null || m_ChartData == null)
                    return;
                foreach (DataSeries series in m_ChartData)
                {
                    int first, last;
                    m_XAxis.GetDataItemBounds(series.DataItems, out first, out last);
                    m_VisibleItems[series] = new int[] { first, last };
                }
            }
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            DrawChart(e.Graphics);
            base.OnPaint(e);
        }

        /// <summary>
        /// Lays out the axes for the control's size and draws the whole chart.
        /// </summary>
        internal void DrawChart(Graphics g)
        {
            lock (m_DrawingExclusiveLock)
            {
                if (BackColor.A == 255)
                    g.Clear(BackColor);
                LayoutAxes(g);
                UpdateVisibleItemsCache();

                // Regions, grid lines, limit lines and series stay inside the plot area; the
                // axes with their labels are drawn around it afterwards.
                g.SetClip(new Rectangle(m_PlotArea.X, m_PlotArea.Y, m_PlotArea.Width + 1, m_PlotArea.Height + 1));
                foreach (Axis axis in Axes())
                    axis.DrawRegions(g);
                foreach (Axis axis in Axes())
                    axis.DrawGridLines(g);
                foreach (Axis axis in Axes())
                    axis.DrawLimitLines(g);
                DrawSeries(g);
                g.ResetClip();
                foreach (Axis axis in Axes())
                    axis.Draw(g);

                if (m_bHighlight)
                {
                    foreach (Axis axis in Axes())
                        axis.DrawMarkerCore(g, axis is XAxis ? m_HighlightPoint.X : m_HighlightPoint.Y, ForeColor, Color.White);
                }
                if (m_ZoomRectangle != Rectangle.Empty)
                {
                    using (Pen pen = new Pen(ForeColor))
                    {
                        pen.DashStyle = DashStyle.Dot;
                        g.DrawRectangle(pen, m_ZoomRectangle);
                    }
                }
            }
        }

        /// <summary>
        /// The X axis, if any, then the Y axes.
        /// </summary>
        private IEnumerable<Axis> Axes()
        {
            if (m_XAxis != null)
                yield return m_XAxis;
            foreach (YAxis yAxis in m_YAxes)
                yield return yAxis;
        }

        /// <summary>
        /// Places the plot area inside the space the axes need, and the axes on its edges. Y axes on
        /// one side stand next to each other, the first nearest the plot.
        /// </summary>
        private void LayoutAxes(Graphics g)
        {
            int left = 0, right = 0;
            int[] offsets = new int[m_YAxes.Count];
            for (int i = 0; i < m_YAxes.Count; i++)
            {
                YAxis yAxis = m_YAxes[i];
                int width = yAxis.Visible ? YAxisWidth(g, yAxis) : 0;
                if (yAxis.Position == YPosition.Right)
                {
                    offsets[i] = right;
                    right += width;
                }
                else
                {
                    offsets[i] = left;
                    left += width;
                }
            }

            int bottom = 0;
            if (m_XAxis != null && m_XAxis.Visible)
            {
                int height = (int)Math.Ceiling(m_XAxis.Font.GetHeight(g));
                bottom = m_XAxis.MajorTickLength + 3 + (m_XAxis.LabelsVisible ? height : 0)
                    + (string.IsNullOrEmpty(m_XAxis.Description) ? 0 : height + 3) + 3;
                // Half of the end labels stands beside the axis.
                int half = (int)(g.MeasureString(m_XAxis.FormatValue(m_XAxis.MaxValue), m_XAxis.Font).Width / 2) + 2;
                left = Math.Max(left, half);
                right = Math.Max(right, half);
            }
            int top = 8;

            m_PlotArea = new Rectangle(left, top, Math.Max(1, Width - left - right - 1), Math.Max(1, Height - top - bottom - 1));
            Point origin = new Point(m_PlotArea.Left, m_PlotArea.Bottom);
            Point size = new Point(Width, Height);
            if (m_XAxis != null)
                PlaceAxis(m_XAxis, origin, m_PlotArea.Width, m_PlotArea.Height, size);
            for (int i = 0; i < m_YAxes.Count; i++)
            {
                YAxis yAxis = m_YAxes[i];
                bool isLeft = yAxis.Position != YPosition.Right;
                PlaceAxis(yAxis, new Point(origin.X - (isLeft ? offsets[i] : 0), origin.Y),
                    m_PlotArea.Height, m_PlotArea.Width + offsets[i], size);
            }
        }

        private static void PlaceAxis(Axis axis, Point location, int length, int size, Point controlSize)
        {
            axis.SetCachedAxisSize(controlSize);
            axis.SetLength(length);
            axis.SetSize(size);
            axis.SetLocation(location);
            axis.RecalculateTicks(true);
        }

        /// <summary>
        /// Width of a Y axis: its major ticks and its widest label.
        /// </summary>
        private static int YAxisWidth(Graphics g, YAxis yAxis)
        {
            float labelWidth = 0;
            if (yAxis.LabelsVisible)
            {
                List<object> values = new List<object> { yAxis.MinValue, yAxis.MaxValue };
                foreach (AxisTick tick in yAxis.GetOriginalMajorTickMarks())
                    values.Add(tick.GetValue());
                foreach (object value in values)
                    labelWidth = Math.Max(labelWidth, g.MeasureString(yAxis.FormatValue(value), yAxis.Font).Width);
            }
            return yAxis.MajorTickLength + 3 + (int)Math.Ceiling(labelWidth) + 4;
        }

        /// <summary>
        /// Draws the visible items of each visible series as a line, each segment clipped to the plot
        /// area, with a bullet on each point inside it when bullets are shown.
        /// </summary>
        private void DrawSeries(Graphics g)
        {
            if (m_XAxis == null || m_YAxes.Count == 0 || m_ChartData == null)
                return;
            foreach (DataSeries series in m_ChartData)
            {
                int[] range;
                if (series == null || !series.Visible || !m_VisibleItems.TryGetValue(series, out range) || range[0] < 0)
                    continue;
                YAxis yAxis = series.YAxis ?? m_YAxes[0];
                Shape bullet = m_bBulletsVisible ? series.Bullet : null;
                using (Pen pen = new Pen(series.Color))
                {
                    Point last = Point.Empty;
                    for (int i = range[0]; i <= range[1]; i++)
                    {
                        DataItem item = series.DataItems[i];
                        Point point = new Point(m_XAxis.ValueToPosition(item.X), yAxis.ValueToPosition(item.Y));
                        Point from = last, to = point;
                        // A coordinate at an int limit marks a value that has no position.
                        if (i > range[0] && PatternedLine.GetPointCount(from.X, from.Y, to.X, to.Y) != int.MinValue
                            && CohenSutherland.ClipLine(m_PlotArea, ref from, ref to))
                            g.DrawLine(pen, from, to);
                        if (bullet != null && point.X >= m_PlotArea.Left && point.X <= m_PlotArea.Right
                            && point.Y >= m_PlotArea.Top && point.Y <= m_PlotArea.Bottom)
                        {
                            bullet.Center = point;
                            bullet.Draw(g);
                        }
                        last = point;
                    }
                }
                if (bullet != null)
                    bullet.Dispose();
            }
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            m_bMouseIsDown = true;
            m_MouseDown = m_MouseLast = e.Location;
            if (m_MouseMode == MouseMode.HighlightPrecise || m_MouseMode == MouseMode.HighlightNearest)
                Highlight(e.Location);
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            if (!m_bMouseIsDown)
                return;
            switch (m_MouseMode)
            {
                case MouseMode.Scroll:
                    ScrollView(e.X - m_MouseLast.X, e.Y - m_MouseLast.Y);
                    break;
                case MouseMode.Zoom:
                    m_ZoomRectangle = Rectangle.FromLTRB(Math.Min(m_MouseDown.X, e.X), Math.Min(m_MouseDown.Y, e.Y),
                        Math.Max(m_MouseDown.X, e.X), Math.Max(m_MouseDown.Y, e.Y));
                    Invalidate();
                    break;
                case MouseMode.HighlightPrecise:
                case MouseMode.HighlightNearest:
                    Highlight(e.Location);
                    break;
            }
            m_MouseLast = e.Location;
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            if (!m_bMouseIsDown)
                return;
            m_bMouseIsDown = false;
            if (m_MouseMode == MouseMode.Zoom)
                Zoom(m_MouseDown, e.Location);
            m_ZoomRectangle = Rectangle.Empty;
            m_bHighlight = false;
            Invalidate();
        }

        /// <summary>
        /// Moves the view with a drag of dx, dy pixels: the values follow the pointer.
        /// </summary>
        internal void ScrollView(int dx, int dy)
        {
            lock (m_DrawingExclusiveLock)
            {
                if (dx != 0 && m_XAxis != null && m_ScrollDirection != ScrollDirection.Vertical)
                    m_XAxis.ScaleAxis(-dx);
                if (dy != 0 && m_ScrollDirection != ScrollDirection.Horizontal)
                {
                    foreach (YAxis yAxis in m_YAxes)
                        yAxis.ScaleAxis(-dy);
                }
            }
            Invalidate();
        }

        /// <summary>
        /// Shows the rectangle between two pointer positions on all axes; a tap (under 3 pixels
        /// each way) returns the axes to their default ranges.
        /// </summary>
        internal void Zoom(Point from, Point to)
        {
            Rectangle area = Rectangle.FromLTRB(Math.Min(from.X, to.X), Math.Min(from.Y, to.Y), Math.Max(from.X, to.X), Math.Max(from.Y, to.Y));
            lock (m_DrawingExclusiveLock)
            {
                bool tap = area.Width < 3 && area.Height < 3;
                foreach (Axis axis in Axes())
                {
                    if (tap)
                        axis.ResetRange();
                    else if (axis is XAxis && area.Width >= 3)
                        axis.SetRange(axis.PositionToValue(area.Left), axis.PositionToValue(area.Right));
                    else if (axis is YAxis && area.Height >= 3)
                        axis.SetRange(axis.PositionToValue(area.Bottom), axis.PositionToValue(area.Top));
                }
            }
            Invalidate();
        }

        /// <summary>
        /// Marks the values under the pointer on every axis; with HighlightNearest the mark goes to
        /// the nearest drawn point of a visible series.
        /// </summary>
        private void Highlight(Point location)
        {
            m_HighlightPoint = location;
            if (m_MouseMode == MouseMode.HighlightNearest && m_XAxis != null && m_YAxes.Count > 0 && m_ChartData != null)
            {
                double best = double.MaxValue;
                foreach (DataSeries series in m_ChartData)
                {
                    int[] range;
                    if (!series.Visible || !m_VisibleItems.TryGetValue(series, out range) || range[0] < 0)
                        continue;
                    YAxis yAxis = series.YAxis ?? m_YAxes[0];
                    for (int i = range[0]; i <= range[1]; i++)
                    {
                        Point point = new Point(m_XAxis.ValueToPosition(series.DataItems[i].X), yAxis.ValueToPosition(series.DataItems[i].Y));
                        double distance = Math.Pow(point.X - location.X, 2) + Math.Pow(point.Y - location.Y, 2);
                        if (distance < best)
                        {
                            best = distance;
                            m_HighlightPoint = point;
                        }
                    }
                }
            }
            m_bHighlight = true;
            Invalidate();
        }

        private void OnPartPropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            Invalidate();
        }

        /// <summary>
        /// Raises <see cref="PropertyChanged"/> and redraws the chart.
        /// </summary>
        protected virtual void OnPropertyChanged(string sPropertyName)
        {
            Invalidate();
            if (PropertyChanged != null)
                PropertyChanged(this, new PropertyChangedEventArgs(sPropertyName));
        }
    }
}
