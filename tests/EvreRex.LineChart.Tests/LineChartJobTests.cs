using System;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using EvreRex.LineChart;
using Xunit;
using static EvreRex.LineChart.Tests.ChartTestHelpers;

namespace EvreRex.LineChart.Tests
{
    /// <summary>
    /// One test per job of the chart, each reading the painted picture.
    /// </summary>
    public class LineChartJobTests
    {
        [Fact]
        public void SeveralSeries_AreDrawnAgainstTheirOwnYAxes()
        {
            LinearXAxisLong x; LinearYAxisFloat left;
            LineChart chart = NewChart<LineChart>(out x, out left);
            LinearYAxisFloat right = new LinearYAxisFloat { MaxValue = 100f, MajorTickInterval = 20f, Position = YPosition.Right };
            chart.YAxes.Add(right);
            AddSeries(chart, Color.Blue, 0L, 5f, 100L, 5f);
            AddSeries(chart, Color.Green, 0L, 25f, 100L, 25f).YAxis = right;

            Bitmap picture = Draw(chart);
            Rectangle plot = chart.PlotArea;
            int middle = Column(plot, 50, 0, 100);
            Assert.True(Near(picture, middle, Row(plot, 5, 0, 10), Color.Blue));
            Assert.True(Near(picture, middle, Row(plot, 25, 0, 100), Color.Green));
            // The right axis stands on the plot's right edge.
            Assert.Equal(Color.Black.ToArgb(), picture.GetPixel(plot.Right, plot.Top + plot.Height / 2).ToArgb());
        }

        [Fact]
        public void DateTimeAxis_AndLogarithmicYAxis_PlaceThePoints()
        {
            DateTime start = new DateTime(2020, 1, 1);
            LineChart chart = new LineChart { BackColor = Color.White, Size = new Size(400, 300) };
            chart.XAxis = new LinearXAxisDateTime { MaxValue = start.AddHours(10), MinValue = start, StringFormat = "HH:mm" };
            chart.YAxes.Add(new LogarithmicYAxisFloat());   // 0.1 to 1000
            // Rises from 0.1 to 1000 over ten hours: one decade every 2.5 hours.
            AddSeries(chart, Color.Blue, start, 0.1f, start.AddHours(10), 1000f);
            AddSeries(chart, Color.Red, start, 10f, start.AddHours(10), 10f);

            Bitmap picture = Draw(chart);
            Rectangle plot = chart.PlotArea;
            // 10 is exponent 1, half way up from -1 to 3; the rising line crosses it at 5 hours.
            int halfWay = Row(plot, 1, -1, 3);
            Assert.True(Near(picture, Column(plot, 2, 0, 10), halfWay, Color.Red));
            Assert.True(Near(picture, Column(plot, 5, 0, 10), halfWay, Color.Blue));
            Assert.True(Near(picture, Column(plot, 7.5, 0, 10), Row(plot, 2, -1, 3), Color.Blue));
        }

        [Fact]
        public void GridTicksAndDescription_AreDrawnAtTheTicks()
        {
            LinearXAxisLong x; LinearYAxisFloat y;
            LineChart chart = NewChart<LineChart>(out x, out y);
            x.GridColor = Color.Magenta;
            x.Description = "Seconds";

            Bitmap picture = Draw(chart);
            Rectangle plot = chart.PlotArea;
            int tick50 = Column(plot, 50, 0, 100), minor55 = Column(plot, 52, 0, 100);
            int black = Color.Black.ToArgb();
            Assert.Equal(Color.Magenta.ToArgb(), picture.GetPixel(tick50, plot.Top + plot.Height / 2).ToArgb());
            // Major ticks are 6 pixels long, minor ticks (four per gap, every 2) 3 pixels.
            Assert.Equal(black, picture.GetPixel(tick50, plot.Bottom + 5).ToArgb());
            Assert.Equal(black, picture.GetPixel(minor55, plot.Bottom + 2).ToArgb());
            Assert.NotEqual(black, picture.GetPixel(minor55, plot.Bottom + 5).ToArgb());
            // The description is written in the bottom strip, centred under the axis.
            bool written = false;
            for (int row = chart.Height - 16; row < chart.Height - 2; row++)
                for (int col = tick50 - 20; col < tick50 + 20; col++)
                    written |= picture.GetPixel(col, row).GetBrightness() < 0.5f;
            Assert.True(written);
        }

        [Fact]
        public void LimitLinesAndRegions_AreDrawnAtTheirValues()
        {
            LinearXAxisLong x; LinearYAxisFloat y;
            LineChart chart = NewChart<LineChart>(out x, out y);
            y.LimitLines.Add(new LimitLineFloat(7f, Color.Red, 3));
            x.LimitLines.Add(new LimitLineLong(80L, Color.Orange, 1));
            x.Regions.Add(new RegionLong("band") { RegionStart = 20, RegionEnd = 40, BackColor = Color.Yellow });

            Bitmap picture = Draw(chart);
            Rectangle plot = chart.PlotArea;
            int middleRow = plot.Top + plot.Height / 3;
            Assert.True(Near(picture, Column(plot, 10, 0, 100), Row(plot, 7, 0, 10), Color.Red));
            Assert.True(Near(picture, Column(plot, 80, 0, 100), middleRow, Color.Orange));
            Assert.Equal(Color.Yellow.ToArgb(), picture.GetPixel(Column(plot, 33, 0, 100), middleRow).ToArgb());
            Assert.NotEqual(Color.Yellow.ToArgb(), picture.GetPixel(Column(plot, 45, 0, 100), middleRow).ToArgb());
        }

        [Fact]
        public void Bullets_MarkThePoints_WhenShown()
        {
            LinearXAxisLong x; LinearYAxisFloat y;
            LineChart chart = NewChart<LineChart>(out x, out y);
            AddSeries(chart, Color.Blue, 20L, 2f, 60L, 8f);
            Rectangle plot;
            Point corner;

            Bitmap without = Draw(chart);
            plot = chart.PlotArea;
            // Below left of the first point: inside its bullet, away from the rising line.
            corner = new Point(Column(plot, 20, 0, 100) - 2, Row(plot, 2, 0, 10) + 2);
            Assert.NotEqual(Color.Blue.ToArgb(), without.GetPixel(corner.X, corner.Y).ToArgb());

            chart.BulletsVisible = true;
            Bitmap with = Draw(chart);
            Assert.Equal(Color.Blue.ToArgb(), with.GetPixel(corner.X, corner.Y).ToArgb());
        }

        [Fact]
        public void Legend_ShowsOneItemPerSeriesInItsColour()
        {
            LinearXAxisLong x; LinearYAxisFloat y;
            LineChart chart = NewChart<LineChart>(out x, out y);
            AddSeries(chart, Color.Red, 0L, 1f);
            AddSeries(chart, Color.Green, 0L, 2f);
            Form form = new Form();
            TLegendPanel legend = new TLegendPanel { Size = new Size(250, 30), BackColor = Color.White };
            form.Controls.Add(legend);
            legend.LineChart = chart;

            Bitmap picture = Draw(legend);
            // Items are 100 wide; each square sits centred in the item's 20 pixel bullet strip.
            Assert.Equal(Color.Red.ToArgb(), picture.GetPixel(10, 6).ToArgb());
            Assert.Equal(Color.Green.ToArgb(), picture.GetPixel(110, 6).ToArgb());
            Assert.Equal(Color.White.ToArgb(), picture.GetPixel(210, 6).ToArgb());
        }

        [Fact]
        public void ScrollMode_DragMovesTheValuesWithThePointer()
        {
            LinearXAxisLong x; LinearYAxisFloat y;
            PointerChart chart = NewChart<PointerChart>(out x, out y);
            Draw(chart);
            Rectangle plot = chart.PlotArea;
            // A drag right by a tenth of the plot and down by a fifth shows values a tenth lower
            // on X and a fifth higher on Y.
            Point from = new Point(plot.Left + 100, plot.Top + 100);
            chart.Drag(from, new Point(from.X + plot.Width / 10, from.Y + plot.Height / 5));

            Assert.InRange(Convert.ToInt64(x.MinValue), -11L, -9L);
            Assert.Equal(100L, Convert.ToInt64(x.MaxValue) - Convert.ToInt64(x.MinValue));
            Assert.InRange((float)y.MinValue, 1.9f, 2.1f);
            Assert.InRange((float)y.MaxValue, 11.9f, 12.1f);
        }

        [Fact]
        public void ZoomMode_DragShowsTheRectangle_AndATapResets()
        {
            LinearXAxisLong x; LinearYAxisFloat y;
            PointerChart chart = NewChart<PointerChart>(out x, out y);
            chart.MouseMode = MouseMode.Zoom;
            Draw(chart);
            Rectangle plot = chart.PlotArea;

            chart.Drag(new Point(Column(plot, 20, 0, 100), Row(plot, 8, 0, 10)), new Point(Column(plot, 60, 0, 100), Row(plot, 2, 0, 10)));
            Assert.InRange(Convert.ToInt64(x.MinValue), 19L, 21L);
            Assert.InRange(Convert.ToInt64(x.MaxValue), 59L, 61L);
            Assert.InRange((float)y.MinValue, 1.95f, 2.05f);
            Assert.InRange((float)y.MaxValue, 7.95f, 8.05f);

            chart.Drag(new Point(200, 100), new Point(201, 101));
            Assert.Equal(0L, x.MinValue);
            Assert.Equal(100L, x.MaxValue);
            Assert.Equal(10f, y.MaxValue);
        }

        [Fact]
        public void HighlightMode_MarksTheNearestPointOnTheAxes()
        {
            LinearXAxisLong x; LinearYAxisFloat y;
            PointerChart chart = NewChart<PointerChart>(out x, out y);
            chart.BackColor = Color.LightGray;
            chart.MouseMode = MouseMode.HighlightNearest;
            AddSeries(chart, Color.Blue, 20L, 2f, 60L, 8f);
            Draw(chart);
            Rectangle plot = chart.PlotArea;

            chart.Press(new Point(Column(plot, 57, 0, 100), Row(plot, 7, 0, 10)));
            Bitmap picture = Draw(chart);
            // The values of the point (60, 8) are written on white boxes beside the axes, not
            // those under the pointer.
            Func<int, int, bool> whiteAround = (col, row) => Enumerable.Range(-2, 5).Any(d => picture.GetPixel(col + d, row).ToArgb() == Color.White.ToArgb());
            Assert.True(whiteAround(Column(plot, 60, 0, 100), plot.Bottom + 12));
            Assert.True(whiteAround(plot.Left - 12, Row(plot, 8, 0, 10)));
            Assert.False(whiteAround(plot.Left - 12, Row(plot, 7, 0, 10)));
        }
    }
}
