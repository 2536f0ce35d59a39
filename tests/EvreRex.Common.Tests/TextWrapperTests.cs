using System.Drawing;
using EvreRex.Common.Layout;
using EvreRex.Common.TextRenderer;
using Xunit;

namespace EvreRex.Common.Tests
{
	public class TextWrapperTests
	{
		private static readonly Font font = new Font(FontFamily.GenericSansSerif, 10);

		private static Bitmap Draw(string text, Alignment alignment, TextWrappingModes mode, int width = 200)
		{
			var bmp = new Bitmap(width, 100);
			using (var g = Graphics.FromImage(bmp))
			{
				g.Clear(Color.White);
				TextWrapper.DrawText(g, new Rectangle(0, 0, width, 100), text, font, Color.Black, alignment, mode, new Margins(0, 0, 0, 0));
			}
			return bmp;
		}

		/// <summary>
		/// The box around the dark pixels: left, top, right, bottom.
		/// </summary>
		private static Rectangle Ink(Bitmap bmp)
		{
			int left = bmp.Width, top = bmp.Height, right = -1, bottom = -1;
			for (int x = 0; x < bmp.Width; x++)
				for (int y = 0; y < bmp.Height; y++)
					if (bmp.GetPixel(x, y).R < 128)
					{
						if (x < left) left = x;
						if (x > right) right = x;
						if (y < top) top = y;
						if (y > bottom) bottom = y;
					}
			return Rectangle.FromLTRB(left, top, right + 1, bottom + 1);
		}

		[Fact]
		public void WrapsTextIntoLinesThatFitTheWidth()
		{
			using (var bmp = new Bitmap(1, 1))
			using (var g = Graphics.FromImage(bmp))
			{
				string text = "one two three four five six seven eight nine ten";
				string[] lines = TextWrapper.WrapText(g, font, text, 80, new[] { " " });
				Assert.True(lines.Length > 2);
				Assert.Equal(text, string.Concat(lines));
				foreach (string line in lines)
					Assert.True(g.MeasureString(line, font).Width < 80, line);
				// A word longer than the width is cut by characters.
				string[] cut = TextWrapper.WrapText(g, font, "abcdefghijklmnopqrstuvwxyz", 40, new[] { " " });
				Assert.True(cut.Length > 1);
				Assert.Equal("abcdefghijklmnopqrstuvwxyz", string.Concat(cut));
				// A backslash standing alone between breaks forces a new line.
				Assert.Equal(new[] { "a ", "b" }, TextWrapper.WrapText(g, font, @"a \b", 200, new[] { " " }));
			}
		}

		[Fact]
		public void TextAfterAnOverWidePieceIsKept()
		{
			using (var bmp = new Bitmap(1, 1))
			using (var g = Graphics.FromImage(bmp))
			{
				// "ab," fits, the alphabet piece does not and is carried over, then cut by characters.
				string text = "ab,cdefghijklmnopqrstuvwxyz,xy";
				Assert.Equal(text, string.Concat(TextWrapper.WrapText(g, font, text, 60, new[] { "," })));
			}
		}

		[Fact]
		public void AlignsTextInTheRectangle()
		{
			using (var topLeft = Draw("Hello", Alignment.TopLeft, TextWrappingModes.Auto))
			using (var bottomRight = Draw("Hello", Alignment.BottomRight, TextWrappingModes.Auto))
			using (var middle = Draw("Hello", Alignment.MiddleCenter, TextWrappingModes.Auto))
			{
				Rectangle tl = Ink(topLeft), br = Ink(bottomRight), mc = Ink(middle);
				Assert.True(tl.Left < 10 && tl.Top < 10, tl.ToString());
				Assert.True(br.Right > 180 && br.Bottom > 80, br.ToString());
				Assert.InRange((mc.Left + mc.Right) / 2, 90, 110);
				Assert.InRange((mc.Top + mc.Bottom) / 2, 40, 60);
			}
		}

		[Fact]
		public void WrapModesDecideTheLines()
		{
			string text = "one two three four five six seven eight nine ten eleven twelve";
			using (var wrapped = Draw(text, Alignment.TopLeft, TextWrappingModes.Auto, 100))
			using (var oneLine = Draw(text, Alignment.TopLeft, TextWrappingModes.NoWrap, 100))
			using (var shortened = Draw(text, Alignment.TopLeft, TextWrappingModes.Shorten, 100))
			{
				int lineHeight = Ink(oneLine).Height;
				Assert.True(Ink(wrapped).Height > 2 * lineHeight);
				Assert.Equal(lineHeight, Ink(shortened).Height);
				Assert.True(Ink(shortened).Right <= 100);
			}
			using (var bmp = new Bitmap(1, 1))
			using (var g = Graphics.FromImage(bmp))
			{
				Size size = TextWrapper.MeasureWrappedText(g, new Rectangle(0, 0, 100, 100), text, font);
				Assert.True(size.Width <= 100 && size.Height > 2 * g.MeasureString("one", font).Height);
			}
		}
	}
}
