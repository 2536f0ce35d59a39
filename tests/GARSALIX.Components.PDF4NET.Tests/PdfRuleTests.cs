using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;
using GARSALIX.Components.PDF4NET;
using GARSALIX.Components.PDF4NET.Graphics;
using GARSALIX.Components.PDF4NET.Graphics.Fonts;
using Xunit;

namespace GARSALIX.Components.PDF4NET.Tests
{
	/// <summary>
	/// The rules the jobs rest on: object numbering and xref offsets, string escaping, Flate
	/// streams, and the canvas on a rotated page.
	/// </summary>
	public class PdfRuleTests
	{
		private static readonly PDFBrush Black = new PDFBrush(new PDFRgbColor(0, 0, 0));

		private static byte[] SampleFile()
		{
			PDFDocument document = new PDFDocument();
			document.DocumentInformation = new PDFDocumentInformation();
			document.DocumentInformation.Title = "Xref";
			for (int i = 0; i < 3; i++)
			{
				PDFCanvas canvas = document.AddPage().Canvas;
				canvas.DrawRectangle(new PDFPen(new PDFRgbColor(0, 0, 0), 1), null, 10, 10, 100, 50, 0);
				canvas.DrawText("Page " + i, new PDFFont(PDFFontFace.Helvetica, 12), null, Black, 20, 20, 0, PDFTextAlign.TopLeft);
			}
			MemoryStream stream = new MemoryStream();
			document.Save(stream);
			return stream.ToArray();
		}

		private static string Latin1(byte[] data)
		{
			return Encoding.GetEncoding(28591).GetString(data);
		}

		[Fact]
		public void XrefEntriesPointAtTheirObjects()
		{
			string file = Latin1(SampleFile());
			int xref = int.Parse(Regex.Match(file, @"startxref\s+(\d+)\s+%%EOF\s*$").Groups[1].Value);
			Assert.StartsWith("xref\n0 ", file.Substring(xref));
			Match section = Regex.Match(file.Substring(xref), @"^xref\n0 (\d+)\n");
			int size = int.Parse(section.Groups[1].Value);
			string[] entries = file.Substring(xref + section.Length, size * 20).Split(new[] { '\n' }, StringSplitOptions.RemoveEmptyEntries);

			Assert.Equal("0000000000 65535 f ", entries[0]);
			for (int n = 1; n < size; n++)
			{
				Assert.EndsWith(" 00000 n ", entries[n]);
				int offset = int.Parse(entries[n].Substring(0, 10));
				Assert.StartsWith(n + " 0 obj", file.Substring(offset));
			}
			Assert.Matches(@"trailer\s*<<\s*/Size " + size + @"\s", file);
			int root = int.Parse(Regex.Match(file, @"/Root (\d+) 0 R").Groups[1].Value);
			Assert.Matches(@"^" + root + @" 0 obj\s*<<\s*/Type /Catalog", file.Substring(int.Parse(entries[root].Substring(0, 10))));
		}

		[Fact]
		public void StringsAreEscapedAndUnicodeTextIsKept()
		{
			PDFDocument document = new PDFDocument();
			document.DocumentInformation = new PDFDocumentInformation();
			document.DocumentInformation.Title = @"a (b) \ c";
			document.DocumentInformation.Subject = "Prüfung Ω";
			document.AddPage().Canvas.DrawText(@"x(y)z\w", new PDFFont(PDFFontFace.Helvetica, 12), null, Black, 100, 100, 0, PDFTextAlign.TopLeft);
			string path = Poppler.Save(document);
			string info = Poppler.Run("pdfinfo", "\"" + path + "\"");

			Assert.Contains(@"Title:           a (b) \ c" + "\n", info);
			Assert.Contains("Subject:         Prüfung Ω\n", info);
			Assert.Contains(@"x(y)z\w", Poppler.Text(path));
			Assert.Contains(@"/Title (a \(b\) \\ c)", Latin1(File.ReadAllBytes(path)));
		}

		[Fact]
		public void FlateStreamsInflateBackToTheirContent()
		{
			byte[] data = SampleFile();
			string file = Latin1(data);
			MatchCollection streams = Regex.Matches(file, @"/Filter /FlateDecode\s*/Length (\d+)\s*>>\s*stream\n");
			Assert.Equal(3, streams.Count);
			foreach (Match m in streams)
			{
				int start = m.Index + m.Length;
				int length = int.Parse(m.Groups[1].Value);
				Assert.StartsWith("\nendstream", file.Substring(start + length));
				// zlib: a header whose first two bytes are a multiple of 31, deflate, Adler-32.
				Assert.Equal(0x78, data[start]);
				Assert.Equal(0, ((data[start] << 8) + data[start + 1]) % 31);
				MemoryStream inflated = new MemoryStream();
				using (DeflateStream inflate = new DeflateStream(new MemoryStream(data, start + 2, length - 6), CompressionMode.Decompress))
					inflate.CopyTo(inflated);
				string content = Encoding.ASCII.GetString(inflated.ToArray());
				Assert.Contains("10 10 m\n110 10 l\n", content);
				Assert.Contains("BT\n", content);
				uint a = 1, b = 0;
				foreach (byte x in inflated.ToArray()) { a = (a + x) % 65521; b = (b + a) % 65521; }
				uint adler = (uint)((data[start + length - 4] << 24) | (data[start + length - 3] << 16) | (data[start + length - 2] << 8) | data[start + length - 1]);
				Assert.Equal((b << 16) | a, adler);
			}
		}

		[Fact]
		public void JustifiedSpacingIsWhatTheTextLacksPerSpace()
		{
			// Text one point wider than its width at size 10: 1000 * -1 / 10 = -100 a space, moving
			// the next glyph left (a positive number in the text array).
			PDFFontBase[] fonts = { new PDFFont(PDFFontFace.Helvetica, 10), new TrueTypeFont(FontImageTests.DejaVu, 10, true, true), new CJKFont(CJKFontFace.HeiseiMinchoW3, 10) };
			foreach (PDFFontBase font in fonts)
				Assert.Matches(@"[)>]100[(<]", Encoding.ASCII.GetString(font.PrintJustifiedCommands("a b", font.MeasureString("a b") - 1)));
			// The text is measured as drawn, without the backslashes that escape its brackets.
			Assert.Equal(@"(a)-100( \(b\))", Encoding.ASCII.GetString(fonts[0].PrintJustifiedCommands("a (b)", fonts[0].MeasureString("a (b)") + 1)));
		}

		[Fact]
		public void CjkFontGivenAnotherFaceTakesItsMetrics()
		{
			CJKFont font = new CJKFont(CJKFontFace.HeiseiKakuGothicW5, 10);
			font.CJKFontFace = CJKFontFace.HeiseiMinchoW3;
			PDFFontMetrics expected = new CJKFont(CJKFontFace.HeiseiMinchoW3, 10).Metrics;

			Assert.Equal(expected.Name, font.Metrics.Name);
			Assert.Equal(expected.Descent, font.Metrics.Descent);
		}

		[Fact]
		public void CanvasOfARotatedPageDrawsFromTheViewedTopLeft()
		{
			PDFDocument document = new PDFDocument();
			document.PageOrientation = PDFPageOrientation.Landscape;
			PDFCanvas canvas = document.AddPage().Canvas;
			canvas.DrawRectangle(null, new PDFBrush(new PDFRgbColor(255, 0, 0)), 100, 50, 200, 40, 0);
			canvas.DrawText("Upright", new PDFFont(PDFFontFace.Helvetica, 20), null, Black, 100, 200, 0, PDFTextAlign.TopLeft);
			string path = Poppler.Save(document);
			int[,] pixels = Poppler.Render(path, 1);

			// The viewed page is 792 wide and 612 high.
			Assert.Equal(792, pixels.GetLength(0));
			Assert.Equal(0xFF0000, pixels[200, 70]);
			Assert.Equal(0xFFFFFF, pixels[70, 200]);
			var word = Poppler.Words(path, 1).Single(w => w.Item1 == "Upright");
			Assert.InRange(word.Item2, 99, 101);
			Assert.True(word.Item4 - word.Item2 > word.Item5 - word.Item3, "the word runs across the viewed page");
		}
	}
}
