using System.Drawing;
using EvreRex.Common.Drawing;
using Xunit;

namespace EvreRex.Common.Tests
{
	public class DrawingHelperTests
	{
		private static Bitmap Fill(GradientFillDirection direction, InkColor ink, Color border, RectCorners? side = null)
		{
			var bmp = new Bitmap(100, 60);
			using (var g = Graphics.FromImage(bmp))
			using (var dh = new DrawingHelper())
			{
				g.Clear(Color.White);
				var rect = new Rectangle(0, 0, 100, 60);
				if (side == RectCorners.Left)
					dh.FillRoundedRectangleLeft(g, rect, 20, ink, border, 1, direction);
				else
					dh.FillRoundedRect(g, rect, 20, ink, border, 1, direction);
			}
			return bmp;
		}

		[Fact]
		public void FillsRoundedRectangleWithGradient()
		{
			using (var bmp = Fill(GradientFillDirection.TopToBottom, new InkColor(Color.Black, Color.Empty, Color.Empty, Color.Blue), Color.Transparent))
			{
				// Rounded corner: untouched.
				Assert.Equal(Color.White.ToArgb(), bmp.GetPixel(1, 1).ToArgb());
				Color top = bmp.GetPixel(50, 2), middle = bmp.GetPixel(50, 30), bottom = bmp.GetPixel(50, 57);
				Assert.True(top.B < middle.B && middle.B < bottom.B, top + " " + middle + " " + bottom);
				Assert.True(top.R < 20 && bottom.R < 20);
				// Top to bottom: a row is one colour.
				Assert.Equal(bmp.GetPixel(30, 30).ToArgb(), bmp.GetPixel(70, 30).ToArgb());
			}
		}

		[Fact]
		public void FourColoursJumpAtTheMiddle()
		{
			var ink = new InkColor(Color.Red, Color.Red, Color.Blue, Color.Blue);
			using (var bmp = Fill(GradientFillDirection.LeftToRight, ink, Color.Transparent))
			{
				Assert.Equal(Color.Red.ToArgb(), bmp.GetPixel(30, 30).ToArgb());
				Assert.Equal(Color.Blue.ToArgb(), bmp.GetPixel(70, 30).ToArgb());
			}
		}

		[Fact]
		public void OnlyTheNamedCornersAreRounded()
		{
			var ink = new InkColor(Color.Green, Color.Empty, Color.Empty, Color.Green);
			using (var bmp = Fill(GradientFillDirection.TopToBottom, ink, Color.Transparent, RectCorners.Left))
			{
				Assert.Equal(Color.White.ToArgb(), bmp.GetPixel(1, 1).ToArgb());
				Assert.Equal(Color.White.ToArgb(), bmp.GetPixel(1, 58).ToArgb());
				Assert.Equal(Color.Green.ToArgb(), bmp.GetPixel(98, 1).ToArgb());
				Assert.Equal(Color.Green.ToArgb(), bmp.GetPixel(98, 58).ToArgb());
			}
		}

		[Fact]
		public void BorderIsDrawnAroundTheFill()
		{
			var ink = new InkColor(Color.White, Color.Empty, Color.Empty, Color.White);
			using (var bmp = Fill(GradientFillDirection.TopToBottom, ink, Color.Black))
			{
				Assert.True(bmp.GetPixel(50, 0).R < 128);
				Assert.Equal(Color.White.ToArgb(), bmp.GetPixel(50, 30).ToArgb());
			}
		}
	
		[Fact]
		public void GradientEllipseIsDrawnIntoItsRectangleOfTheBitmap()
		{
			using (var bmp = new Bitmap(100, 60))
			using (var dh = new DrawingHelper())
			{
				using (var g = Graphics.FromImage(bmp))
					g.Clear(Color.White);
				dh.FillGradientEllipse(bmp, new Rectangle(50, 10, 40, 40), Color.Red, Color.Red);
				Assert.Equal(Color.Red.ToArgb(), bmp.GetPixel(70, 30).ToArgb());
				Assert.Equal(Color.White.ToArgb(), bmp.GetPixel(20, 20).ToArgb());
			}
		}

		[Fact]
		public void WithoutGdiPlusASquareCorneredFillTakesItsBorder()
		{
			EvreRex.Common.Environment.WinCESettings.DisableGdiPlus = true;
			try
			{
				using (var bmp = new Bitmap(100, 60))
				using (var g = Graphics.FromImage(bmp))
				using (var dh = new DrawingHelper())
				{
					g.Clear(Color.White);
					dh.FillRoundedRect(g, new Rectangle(0, 0, 100, 60), 0, new InkColor(Color.White, Color.Empty, Color.Empty, Color.White), Color.Black, 1, GradientFillDirection.TopToBottom);
					Assert.True(bmp.GetPixel(50, 0).R < 128);
				}
			}
			finally
			{
				EvreRex.Common.Environment.WinCESettings.DisableGdiPlus = false;
			}
		}

		[Fact]
		public void WithoutGdiPlusTheManagedShapesDrawTheSame()
		{
			EvreRex.Common.Environment.WinCESettings.DisableGdiPlus = true;
			try
			{
				using (var bmp = Fill(GradientFillDirection.TopToBottom, new InkColor(Color.Black, Color.Empty, Color.Empty, Color.Blue), Color.Transparent))
				{
					Assert.Equal(Color.White.ToArgb(), bmp.GetPixel(1, 1).ToArgb());
					Color top = bmp.GetPixel(50, 2), middle = bmp.GetPixel(50, 30), bottom = bmp.GetPixel(50, 57);
					Assert.True(top.B < middle.B && middle.B < bottom.B, top + " " + middle + " " + bottom);
					Assert.Equal(bmp.GetPixel(30, 30).ToArgb(), bmp.GetPixel(70, 30).ToArgb());
				}
				using (var bmp = Fill(GradientFillDirection.LeftToRight, new InkColor(Color.Red, Color.Red, Color.Blue, Color.Blue), Color.Transparent))
				{
					Assert.Equal(Color.Red.ToArgb(), bmp.GetPixel(30, 30).ToArgb());
					Assert.Equal(Color.Blue.ToArgb(), bmp.GetPixel(70, 30).ToArgb());
				}
			}
			finally
			{
				EvreRex.Common.Environment.WinCESettings.DisableGdiPlus = false;
			}
		}
	}
}
