using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using EvreRex.LineChart;
using Xunit;
using static EvreRex.LineChart.Tests.ChartTestHelpers;

namespace EvreRex.LineChart.Tests
{
    /// <summary>
    /// The rules the drawing rests on: value to position on each axis kind, ticks, visible items,
    /// clipping, limit lines and regions outside the range, and the chart's lock found by name.
    /// </summary>
    public class AxisRuleTests
    {
        private static T Place<T>(T axis, int x, int y, int length) where T : Axis
        {
            axis.SetLength(length);
            axis.SetLocation(new Point(x, y));
            axis.RecalculateTicks(true);
            return axis;
        }

        [Fact]
        public void LongAxis_MapsValuesLinearly_AndTakesAnyNumberAsItsMaximum()
        {
            LinearXAxisLong x = Place(new LinearXAxisLong(), 10, 200, 300);
            x.MaxValue = 5;          // Integer, as the program sets it
            Assert.Equal(5L, x.MaxValue);
            x.MaxValue = 60.4f;      // Single
            Assert.Equal(60L, x.MaxValue);
            x.MinValue = 60;         // not below the maximum: ignored
            Assert.Equal(0L, x.MinValue);

            Assert.Equal(10 + 150, x.ValueToPosition(30L));
            Assert.Equal(10 - 50, x.ValueToPosition(-10L));
            Assert.Equal(int.MinValue, x.ValueToPosition(null));
            Assert.Equal(30L, x.PositionToValue(160));
        }

        [Fact]
        public void DateTimeAxis_MapsTimeLinearly_AndLabelsElapsedTime()
        {
            DateTime start = new DateTime(2020, 1, 1);
            LinearXAxisDateTime x = Place(new LinearXAxisDateTime(), 0, 100, 240);
            x.MaxValue = start.AddHours(24);
            x.MinValue = start;
            Assert.Equal(60, x.ValueToPosition(start.AddHours(6)));
            Assert.InRange((DateTime)x.PositionToValue(180), start.AddHours(18).AddSeconds(-1), start.AddHours(18).AddSeconds(1));
            x.InitialDateTime = start;
            Assert.Equal("26:30:00", x.FormatValue(start.AddHours(26.5)));
        }

        [Fact]
        public void LinearFloatAxis_GrowsUpward_FromItsLocation()
        {
            LinearYAxisFloat y = Place(new LinearYAxisFloat(), 0, 300, 200);
            y.MaxValue = 10f;
            y.MinValue = 2f;
            Assert.Equal(300 - 100, y.ValueToPosition(6f));
            Assert.Equal(int.MaxValue, y.ValueToPosition(float.PositiveInfinity));
            Assert.Equal(4f, (float)y.PositionToValue(250));
            y.MaxValue = 1f;         // not above the minimum: ignored
            Assert.Equal(10f, y.MaxValue);
        }

        [Fact]
        public void LogarithmicAxis_GivesEachDecadeTheSameHeight_WithEightMinorTicks()
        {
            LogarithmicYAxisFloat y = Place(new LogarithmicYAxisFloat(), 0, 400, 400);   // 0.1 .. 1000
            Assert.Equal(400 - 200, y.ValueToPosition(10f));
            Assert.Equal(400 - 300, y.ValueToPosition(100f));
            Assert.Equal(int.MaxValue, y.ValueToPosition(0f));
            Assert.Equal(new[] { 400, 300, 200, 100, 0 }, y.GetOriginalMajorTickMarks().Select(t => t.GetPosition()));
            Assert.Equal(8, y.MinorTickCount);
            // Inside the decade 0.1 .. 1 the minor ticks stand at the logarithms of 2 .. 9.
            Assert.Equal(400 - 30, y.GetMajorTickCountList()[0]);
            Assert.Equal(400 - 95, y.GetMajorTickCountList()[7]);
        }

        [Fact]
        public void LogarithmicAxis_SelectingARegion_CentresItsDecadesInTheView()
        {
            LogarithmicYAxisFloat y = Place(new LogarithmicYAxisFloat(), 0, 400, 400);   // 0.1 .. 1000
            y.Regions.Add(new RegionFloat("band") { RegionStart = 10f, RegionEnd = 100f });
            Assert.True(y.SelectRegion("band"));
            // Exponents 1 to 2 centred in a view four decades wide: -0.5 to 3.5.
            Assert.Equal(Math.Pow(10, -0.5), (float)y.MinValue, 3);
            Assert.Equal(Math.Pow(10, 3.5), (float)y.MaxValue, 0);
        }

        [Fact]
        public void MajorTicks_FollowTheInterval_AndMinorTicksSplitEachGap()
        {
            LinearXAxisLong x = Place(new LinearXAxisLong { MaxValue = 100, MajorTickInterval = 25 }, 0, 0, 200);
            Assert.Equal(new object[] { 0L, 25L, 50L, 75L, 100L }, x.GetOriginalMajorTickMarks().Select(t => t.GetValue()));
            Assert.Equal(new[] { 10, 20, 30, 40 }, x.GetMajorTickCountList().Take(4));
            x.MajorTickInterval = 0;
            Assert.Equal(25L, x.MajorTickInterval);
            // More ticks than pixels along the axis: none are drawn.
            x.MaxValue = 100000;
            x.MajorTickInterval = 1;
            Assert.Empty(x.GetOriginalMajorTickMarks());
        }

        [Fact]
        public void VisibleItems_IncludeOneItemBeyondEachEdge()
        {
            LinearXAxisLong x = new LinearXAxisLong { MaxValue = 50, MinValue = 20 };
            DataItemCollection items = new DataItemCollection();
            int first, last;
            x.GetDataItemBounds(items, out first, out last);
            Assert.Equal(-1, first);
            foreach (long value in new long[] { 0, 10, 20, 30, 40, 50, 60, 70 })
                items.Add(new DataItemLongFloat(value, 1f));
            x.GetDataItemBounds(items, out first, out last);
            Assert.Equal(1, first);
            Assert.Equal(6, last);
        }

        [Fact]
        public void Scrolling_StopsAtTheViewPort()
        {
            LinearXAxisLong x = Place(new LinearXAxisLong { MaxValue = 100 }, 0, 0, 100);
            x.ViewPortStart = -30;
            x.ScaleAxis(-50);
            Assert.Equal(-30L, x.MinValue);
            Assert.Equal(70L, x.MaxValue);
        }

        [Fact]
        public void PanningByOneWholeSpan_MovesBothBounds()
        {
            // A drag across the whole plot: the new range ends at the current minimum.
            LinearXAxisLong x = Place(new LinearXAxisLong { MaxValue = 100 }, 0, 0, 100);
            x.ScaleAxis(-100);
            Assert.Equal(-100L, x.MinValue);
            Assert.Equal(0L, x.MaxValue);

            LinearYAxisFloat y = Place(new LinearYAxisFloat { MaxValue = 10f }, 0, 100, 100);
            y.SetRange(-10f, 0f);
            Assert.Equal(-10f, y.MinValue);
            Assert.Equal(0f, y.MaxValue);

            DateTime start = new DateTime(2000, 1, 1);
            LinearXAxisDateTime t = Place(new LinearXAxisDateTime(), 0, 100, 240);   // 1 .. 2 January
            t.SetRange(start.AddDays(-1), start);
            Assert.Equal(start.AddDays(-1), t.MinValue);
            Assert.Equal(start, t.MaxValue);
        }

        [Fact]
        public void SeriesLines_AreClippedToThePlotArea()
        {
            LinearXAxisLong x; LinearYAxisFloat y;
            LineChart chart = NewChart<LineChart>(out x, out y);
            // Leaves through the top, returns, and runs on past the right end of the axis.
            AddSeries(chart, Color.Blue, 0L, 0f, 50L, 40f, 60L, 5f, 400L, 5f);
            Bitmap picture = Draw(chart);
            Rectangle plot = chart.PlotArea;
            int inside = 0;
            for (int col = 0; col < picture.Width; col++)
                for (int row = 0; row < picture.Height; row++)
                    if (picture.GetPixel(col, row).ToArgb() == Color.Blue.ToArgb())
                    {
                        Assert.True(col >= plot.Left && col <= plot.Right && row >= plot.Top && row <= plot.Bottom, col + "," + row);
                        inside++;
                    }
            Assert.True(inside > plot.Width / 2);
            Assert.True(Near(picture, plot.Right, Row(plot, 5, 0, 10), Color.Blue));

            Point from = new Point(-10, 50), to = new Point(110, 50);
            Assert.True(CohenSutherland.ClipLine(new Rectangle(0, 0, 100, 100), ref from, ref to));
            Assert.Equal(new Point(0, 50), from);
            Assert.Equal(new Point(100, 50), to);
            from = new Point(-10, -10); to = new Point(-5, 200);
            Assert.False(CohenSutherland.ClipLine(new Rectangle(0, 0, 100, 100), ref from, ref to));
        }

        [Fact]
        public void LimitLinesAndRegions_OutsideTheRange_LeaveThePlotEmpty()
        {
            LinearXAxisLong x; LinearYAxisFloat y;
            LineChart chart = NewChart<LineChart>(out x, out y);
            y.LimitLines.Add(new LimitLineFloat(12f, Color.Red, 3));
            x.Regions.Add(new RegionLong("after") { RegionStart = 150, RegionEnd = 200, BackColor = Color.Yellow });
            x.Regions.Add(new RegionLong("across") { RegionStart = 90, RegionEnd = 200, BackColor = Color.Cyan });
            Bitmap picture = Draw(chart);
            Rectangle plot = chart.PlotArea;
            HashSet<int> colours = new HashSet<int>();
            for (int col = 0; col < picture.Width; col++)
                for (int row = 0; row < picture.Height; row++)
                    colours.Add(picture.GetPixel(col, row).ToArgb());
            Assert.DoesNotContain(Color.Red.ToArgb(), colours);
            Assert.DoesNotContain(Color.Yellow.ToArgb(), colours);
            // A region reaching past the end is drawn up to the plot's edge only.
            Assert.Equal(Color.Cyan.ToArgb(), picture.GetPixel(Column(plot, 95, 0, 100), plot.Top + 20).ToArgb());
            Assert.NotEqual(Color.Cyan.ToArgb(), picture.GetPixel(plot.Right + 3, plot.Top + 20).ToArgb());
        }

        [Fact]
        public void ReplacingASeriesOrAnAxis_TakesTheChartsLockFoundByName()
        {
            LinearXAxisLong x; LinearYAxisFloat y;
            LineChart chart = NewChart<LineChart>(out x, out y);
            AddSeries(chart, Color.Blue, 0L, 5f, 100L, 5f);
            // The indexers lock on the field the collections read from LineChart by reflection.
            DataSeries green = new DataSeries { Color = Color.Green };
            green.DataItems.Add(new DataItemLongFloat(0, 5f));
            green.DataItems.Add(new DataItemLongFloat(100, 5f));
            chart.ChartData[0] = green;
            chart.YAxes[0] = new LinearYAxisFloat { MaxValue = 20f };

            Bitmap picture = Draw(chart);
            Rectangle plot = chart.PlotArea;
            Assert.True(Near(picture, Column(plot, 50, 0, 100), Row(plot, 5, 0, 20), Color.Green));

            // A PropertyChanged handler that throws while the lock is held leaves the lock free,
            // so drawing on another thread goes on.
            LineChart other = NewChart<LineChart>(out x, out y);
            other.ChartData.PropertyChanged += (sender, e) => { throw new InvalidOperationException(); };
            Assert.Throws<InvalidOperationException>(() => other.ChartData.Add(new DataSeries()));
            Assert.True(System.Threading.Tasks.Task.Run(() =>
            {
                using (Graphics g = Graphics.FromImage(new Bitmap(400, 300)))
                    other.DrawChart(g);
            }).Wait(5000));
        }

        [Fact]
        public void NewSeries_TakeTheLeastUsedBulletShape()
        {
            LineChart chart = new LineChart();
            for (int i = 0; i < 8; i++)
                chart.ChartData.Add(new DataSeries());
            Assert.Equal(new[] { ChartBullet.Circle, ChartBullet.Diamond, ChartBullet.Plus, ChartBullet.Square, ChartBullet.Star,
                ChartBullet.Triangle, ChartBullet.X, ChartBullet.Circle }, chart.ChartData.Cast<DataSeries>().Select(s => s.BulletShapeType).ToArray());
            // Triangle and X have no bullet shape; the legend then draws a square.
            Assert.Null(chart.ChartData[5].Bullet);
        }
    }
}
