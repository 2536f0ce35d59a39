using System.Drawing;
using System.Windows.Forms;
using EvreRex.Common;
using Xunit;

namespace EvreRex.Common.Tests
{
	public class DoubleBufferingControlTests
	{
		/// <summary>
		/// Paints a blue background and a red square in its upper left quarter.
		/// </summary>
		private class Painted : DoubleBufferingControl
		{
			public int BackgroundDraws;
			public int ForegroundDraws;

			protected override void DrawBackGround(Graphics gxBack)
			{
				BackgroundDraws++;
				gxBack.Clear(Color.Blue);
			}

			protected override void Draw(Graphics gxOff)
			{
				ForegroundDraws++;
				using (var b = new SolidBrush(Color.Red))
					gxOff.FillRectangle(b, 0, 0, Width / 2, Height / 2);
			}

			public Bitmap Paint()
			{
				var bmp = new Bitmap(Width, Height);
				using (var g = Graphics.FromImage(bmp))
					OnPaint(new PaintEventArgs(g, ClientRectangle));
				return bmp;
			}
		}

		private static Painted Create(Control parent)
		{
			var c = new Painted { Size = new Size(40, 40) };
			parent.Controls.Add(c);
			return c;
		}

		[Fact]
		public void PaintsBackgroundAndForeground()
		{
			using (var parent = new Panel { BackColor = Color.White, Size = new Size(100, 100) })
			{
				var c = Create(parent);
				using (var bmp = c.Paint())
				{
					Assert.Equal(Color.Red.ToArgb(), bmp.GetPixel(5, 5).ToArgb());
					Assert.Equal(Color.Blue.ToArgb(), bmp.GetPixel(30, 30).ToArgb());
				}
			}
		}

		[Fact]
		public void ForegroundAtHalfOpacityBlendsWithBackground()
		{
			using (var parent = new Panel { BackColor = Color.White, Size = new Size(100, 100) })
			{
				var c = Create(parent);
				c.OpacityPercent = 50;
				using (var bmp = c.Paint())
				{
					Color p = bmp.GetPixel(5, 5);
					Assert.InRange(p.R, 110, 145);
					Assert.InRange(p.B, 110, 145);
					Assert.Equal(Color.Blue.ToArgb(), bmp.GetPixel(30, 30).ToArgb());
				}
			}
		}
	}
}
