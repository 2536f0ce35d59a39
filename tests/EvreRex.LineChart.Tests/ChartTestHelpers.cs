using System;
using System.Drawing;
using System.Windows.Forms;
using EvreRex.LineChart;
using Xunit;

// WinForms under Mono is driven from one thread at a time.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace EvreRex.LineChart.Tests
{
    /// <summary>
    /// A LineChart whose pointer handlers the tests can call, as a drag on the screen does.
    /// </summary>
    internal class PointerChart : LineChart
    {
        public void Press(Point at)
        {
            OnMouseDown(new MouseEventArgs(MouseButtons.Left, 1, at.X, at.Y, 0));
        }

        public void Drag(Point from, Point to)
        {
            Press(from);
            OnMouseMove(new MouseEventArgs(MouseButtons.Left, 1, to.X, to.Y, 0));
            OnMouseUp(new MouseEventArgs(MouseButtons.Left, 1, to.X, to.Y, 0));
        }
    }

    internal static class ChartTestHelpers
    {
        /// <summary>
        /// A white 400 by 300 chart with a long X axis 0..100 and a float Y axis 0..10.
        /// </summary>
        public static T NewChart<T>(out LinearXAxisLong x, out LinearYAxisFloat y) where T : LineChart, new()
        {
            T chart = new T { BackColor = Color.White, Size = new Size(400, 300) };
            x = new LinearXAxisLong { MaxValue = 100 };
            y = new LinearYAxisFloat { MaxValue = 10f };
            chart.XAxis = x;
            chart.YAxes.Add(y);
            return chart;
        }

        public static DataSeries AddSeries(LineChart chart, Color color, params object[] xy)
        {
            DataSeries series = new DataSeries { Color = color, Name = color.Name };
            for (int i = 0; i < xy.Length; i += 2)
                series.DataItems.Add(new DataItem(xy[i], xy[i + 1]));
            chart.ChartData.Add(series);
            return series;
        }

        /// <summary>
        /// Paints the chart as the screen does and returns the picture.
        /// </summary>
        public static Bitmap Draw(Control control)
        {
            Bitmap bitmap = new Bitmap(control.Width, control.Height);
            control.DrawToBitmap(bitmap, new Rectangle(0, 0, control.Width, control.Height));
            return bitmap;
        }

        /// <summary>
        /// Pixel column of a value on a linear scale over the plot area's width.
        /// </summary>
        public static int Column(Rectangle plot, double value, double min, double max)
        {
            return plot.Left + (int)Math.Round((value - min) / (max - min) * plot.Width);
        }

        /// <summary>
        /// Pixel row of a value on a linear scale over the plot area's height (values grow upward).
        /// </summary>
        public static int Row(Rectangle plot, double value, double min, double max)
        {
            return plot.Bottom - (int)Math.Round((value - min) / (max - min) * plot.Height);
        }

        public static bool Near(Bitmap bitmap, int x, int y, Color color)
        {
            for (int dx = -1; dx <= 1; dx++)
                for (int dy = -1; dy <= 1; dy++)
                    if (bitmap.GetPixel(x + dx, y + dy).ToArgb() == color.ToArgb())
                        return true;
            return false;
        }
    }
}
