using System;
using System.Diagnostics;
using System.Drawing;
using System.Threading;
using System.Windows.Forms;
using EvreRex.Common.ScrollBar;
using Xunit;

namespace EvreRex.Common.Tests
{
	public class ScrollIndicatorTests
	{
		/// <summary>
		/// A 100x200 view on an 800 pixel high document, scrolled to its end.
		/// </summary>
		private class List : DoubleBufferingControl, IScrollable
		{
			public Point ScrollOffset { get; set; }
			public Size ViewDimension { get { return Size; } }
			public Size DocumentDimension { get { return new Size(100, 800); } }
			protected override void Draw(Graphics gxOff) { }
			protected override void DrawBackGround(Graphics gxBack) { }
		}

		private static void PumpUntil(Func<bool> done)
		{
			var watch = Stopwatch.StartNew();
			while (!done() && watch.ElapsedMilliseconds < 5000)
			{
				Application.DoEvents();
				Thread.Sleep(5);
			}
		}

		private static Bitmap Draw(VerticalScrollIndicator indicator)
		{
			var bmp = new Bitmap(100, 200);
			using (var g = Graphics.FromImage(bmp))
			{
				g.Clear(Color.White);
				indicator.Draw(g);
			}
			return bmp;
		}

		[Fact]
		public void FadesInShowsTheThumbAtTheOffsetAndFadesOut()
		{
			using (var list = new List { Size = new Size(100, 200), ScrollOffset = new Point(0, 600) })
			{
				list.CreateControl();
				var indicator = new VerticalScrollIndicator(list, list) { Visible = true };
				var config = indicator.ScrollBarConfiguration;
				config.ScrollThumbColor = Color.Red;
				config.ScrollBarColor = Color.Blue;
				config.TrackLineVisible = false;
				config.Width = 10;
				config.Radius = 0;

				indicator.FadeIn();
				PumpUntil(() => indicator.Opacity == config.MaxOpacity);
				using (var bmp = Draw(indicator))
				{
					// View 200 of 800 gives a 50 pixel thumb at the end of the track.
					Assert.Equal(Color.Red.ToArgb(), bmp.GetPixel(94, 175).ToArgb());
					Assert.Equal(Color.Blue.ToArgb(), bmp.GetPixel(94, 100).ToArgb());
					Assert.Equal(Color.White.ToArgb(), bmp.GetPixel(50, 100).ToArgb());
				}

				indicator.FadeOut();
				PumpUntil(() => indicator.Opacity == 0);
				using (var bmp = Draw(indicator))
					Assert.Equal(Color.White.ToArgb(), bmp.GetPixel(94, 175).ToArgb());
				indicator.Dispose();
			}
		}
	}
}
