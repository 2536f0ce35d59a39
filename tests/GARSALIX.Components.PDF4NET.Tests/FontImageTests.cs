using System;
using System.Drawing;
using System.IO;
using GARSALIX.Components.PDF4NET.Cos;
using GARSALIX.Components.PDF4NET.Graphics;
using GARSALIX.Components.PDF4NET.Graphics.Fonts;
using GARSALIX.Components.PDF4NET.Graphics.Shapes;
using GARSALIX.Components.PDF4NET.Graphics.Shapes.Transparency;
using Xunit;

namespace GARSALIX.Components.PDF4NET.Tests
{
	/// <summary>
	/// Embedded TrueType fonts and images, read back with poppler-utils.
	/// </summary>
	public class FontImageTests
	{
		internal const string DejaVu = "/usr/share/fonts/truetype/dejavu/DejaVuSans.ttf";
		internal const string Liberation = "/usr/share/fonts/truetype/liberation/LiberationSerif-Regular.ttf";

		private static readonly PDFBrush Black = new PDFBrush(new PDFRgbColor(0, 0, 0));

		[Fact]
		public void TextInEmbeddedTrueTypeFontsReadsBack()
		{
			PDFDocument document = new PDFDocument();
			PDFPage page = document.AddPage();
			TrueTypeFont unicode = new TrueTypeFont(DejaVu, 16, true, true);
			TrueTypeFont ansi = new TrueTypeFont(Liberation, 16, true);
			page.Canvas.DrawText("Grüße Ωμέγα 123", unicode, null, Black, 50, 100, 0, PDFTextAlign.TopLeft);
			page.Canvas.DrawText("Liberation Café", ansi, null, Black, 50, 200, 0, PDFTextAlign.TopLeft);
			string path = Poppler.Save(document);

			string text = Poppler.Text(path);
			Assert.Contains("Grüße Ωμέγα 123", text);
			Assert.Contains("Liberation Café", text);
			string fonts = Poppler.Run("pdffonts", "\"" + path + "\"");
			Assert.Matches(@"[A-Z]{6}\+DejaVuSans\s+CID TrueType\s+Identity-H\s+yes\s+yes\s+yes", fonts);
			Assert.Matches(@"[A-Z]{6}\+LiberationSerif\s+TrueType\s+WinAnsi\s+yes\s+yes", fonts);
			// The word is as wide on the page as the font's metrics say.
			var word = Poppler.Words(path, 1).Find(w => w.Item1 == "Liberation");
			Assert.InRange(word.Item4 - word.Item2, ansi.MeasureString("Liberation") - 1, ansi.MeasureString("Liberation") + 1);
		}

		[Fact]
		public void SubsetKeepsTheGlyphsUsed()
		{
			TrueTypeFonts.TrueTypeFontParser parser;
			using (FileStream stream = File.OpenRead(DejaVu))
				parser = new TrueTypeFonts.TrueTypeFontParser(stream);
			parser.Parse();
			parser.MarkUsedGlyphs("Hello Ä");
			byte[] subset = parser.GetFontProgram();
			TrueTypeFonts.TrueTypeFontParser read = new TrueTypeFonts.TrueTypeFontParser(new MemoryStream(subset));
			read.Parse();

			Assert.Equal(GlyphLength(parser, 'H'), GlyphLength(read, 'H'));
			Assert.True(GlyphLength(read, 'o') > 0);
			Assert.Equal(0, GlyphLength(read, 'Z'));
			// A composite glyph keeps the glyphs it is built of.
			Assert.True(GlyphLength(read, 'A') > 0);
			Assert.True(subset.Length < new FileInfo(DejaVu).Length / 10);
			int h = parser.GetGlyphIndex('H'), z = parser.GetGlyphIndex('Z');
			Assert.NotEqual(0, parser.CIDSet[h / 8] & (0x80 >> (h % 8)));
			Assert.Equal(0, parser.CIDSet[z / 8] & (0x80 >> (z % 8)));

			// Without subsetting every glyph stays.
			parser.IsFontSubset = false;
			read = new TrueTypeFonts.TrueTypeFontParser(new MemoryStream(parser.GetFontProgram()));
			read.Parse();
			Assert.Equal(GlyphLength(parser, 'Z'), GlyphLength(read, 'Z'));
		}

		private static int GlyphLength(TrueTypeFonts.TrueTypeFontParser parser, char c)
		{
			int glyph = parser.GetGlyphIndex(c);
			byte[] loca = parser.TableDirectory["loca"].Data;
			Func<int, int> offset = i => parser.HeadTable.IndexToLocFormat == 0
				? ((loca[2 * i] << 8) | loca[2 * i + 1]) * 2
				: (loca[4 * i] << 24) | (loca[4 * i + 1] << 16) | (loca[4 * i + 2] << 8) | loca[4 * i + 3];
			return offset(glyph + 1) - offset(glyph);
		}

		[Fact]
		public void ImageIsDrawnWhereItIsPlaced()
		{
			string file = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") + ".png");
			using (Bitmap bitmap = new Bitmap(40, 20))
			{
				using (System.Drawing.Graphics g = System.Drawing.Graphics.FromImage(bitmap))
				{
					g.Clear(Color.Red);
					g.FillRectangle(Brushes.Blue, 20, 0, 20, 20);
				}
				bitmap.Save(file);
			}
			PDFDocument document = new PDFDocument();
			PDFPage page = document.AddPage();
			PDFImage image = new PDFImage(file);
			page.Canvas.DrawImage(image, 100, 200, 200, 100, 0);
			page.Canvas.DrawImage(image, 100, 400, 100, 50, 0);
			// Raw samples: 2 x 1 pixels, green then blue.
			PDFRawImage raw = new PDFRawImage(new byte[] { 0, 255, 0, 0, 0, 255 });
			raw.Width = 2;
			raw.Height = 1;
			raw.BitsPerComponent = 8;
			raw.Dictionary.SetName("/ColorSpace", "/DeviceRGB");
			page.Canvas.DrawImage(raw, 350, 200, 100, 50, 0);
			string path = Poppler.Save(document);

			int[,] pixels = Poppler.Render(path, 1);
			Assert.True(IsRed(pixels[150, 250]) && IsBlue(pixels[250, 250]));
			Assert.True(IsWhite(pixels[95, 250]) && IsWhite(pixels[305, 250]) && IsWhite(pixels[150, 195]) && IsWhite(pixels[150, 305]));
			Assert.True(IsRed(pixels[125, 425]) && IsBlue(pixels[175, 425]) && IsWhite(pixels[150, 455]));
			Assert.True(pixels[375, 225] == 0x00FF00 && IsBlue(pixels[425, 225]));
			// The second drawing reuses the one image object.
			string[] list = Poppler.Run("pdfimages", "-list \"" + path + "\"").Split('\n');
			Func<string, string> objectNumber = line => line.Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries)[10];
			Assert.Equal(objectNumber(list[2]), objectNumber(list[3]));
		}

		[Fact]
		public void MasksHideTheImageWhereTheyAreDarkOrTransparent()
		{
			Func<Color, Color, Bitmap> halves = (left, right) =>
			{
				Bitmap bitmap = new Bitmap(40, 40);
				using (System.Drawing.Graphics g = System.Drawing.Graphics.FromImage(bitmap))
				{
					g.Clear(right);
					using (SolidBrush brush = new SolidBrush(left))
						g.FillRectangle(brush, 0, 0, 20, 40);
				}
				return bitmap;
			};
			PDFDocument document = new PDFDocument();
			PDFPage page = document.AddPage();
			PDFImage soft = new PDFImage(halves(Color.Red, Color.Red));
			soft.Mask = new PDFAlphaChannelMask(halves(Color.White, Color.Transparent));
			page.Canvas.DrawImage(soft, 100, 100, 100, 100, 0);
			PDFImage stencil = new PDFImage(halves(Color.Red, Color.Red));
			stencil.Mask = new PDFImageMask(halves(Color.White, Color.Black));
			page.Canvas.DrawImage(stencil, 100, 300, 100, 100, 0);
			PDFImage keyed = new PDFImage(halves(Color.Blue, Color.Red));
			keyed.Mask = new PDFColorImageMask(new PDFRgbColor(0, 0, 160), new PDFRgbColor(90, 90, 255));
			page.Canvas.DrawImage(keyed, 100, 500, 100, 100, 0);
			int[,] pixels = Poppler.Render(Poppler.Save(document), 1);

			Assert.True(IsRed(pixels[125, 150]) && IsWhite(pixels[175, 150]));
			Assert.True(IsRed(pixels[125, 350]) && IsWhite(pixels[175, 350]));
			Assert.True(IsWhite(pixels[125, 550]) && IsRed(pixels[175, 550]));
		}

		private static bool IsRed(int rgb) { return (rgb >> 16) > 200 && ((rgb >> 8) & 255) < 60 && (rgb & 255) < 60; }
		private static bool IsBlue(int rgb) { return (rgb >> 16) < 60 && ((rgb >> 8) & 255) < 60 && (rgb & 255) > 200; }
		private static bool IsWhite(int rgb) { return rgb == 0xFFFFFF; }
	}
}
