using System;
using System.IO;
using System.Linq;
using GARSALIX.Components.PDF4NET;
using GARSALIX.Components.PDF4NET.Graphics;
using GARSALIX.Components.PDF4NET.Graphics.Fonts;
using GARSALIX.Components.PDF4NET.Graphics.Shapes;
using Xunit;

namespace GARSALIX.Components.PDF4NET.Tests
{
	/// <summary>
	/// One test a job of the library: each builds a document through the public API, saves it
	/// and reads the file back with poppler-utils.
	/// </summary>
	public class PdfJobTests
	{
		private static readonly PDFBrush Black = new PDFBrush(new PDFRgbColor(0, 0, 0));

		[Fact]
		public void PagesKeepTheirSizeAndOrientation()
		{
			PDFDocument document = new PDFDocument();
			document.AddPage();
			document.PageSize = PDFPageSize.A4;
			document.AddPage();
			document.PageOrientation = PDFPageOrientation.Landscape;
			document.AddPage();
			// A page added again is not listed twice.
			document.Pages.Add(document.Pages[0]);
			string info = Poppler.Run("pdfinfo", "-f 1 -l 3 \"" + Poppler.Save(document) + "\"");

			Assert.Equal(3, document.Pages.Count);
			Assert.Contains("Pages:           3", info);
			Assert.Matches(@"Page\s+1 size:\s+612 x 792", info);
			Assert.Matches(@"Page\s+2 size:\s+595 x 842", info);
			Assert.Matches(@"Page\s+3 rot:\s+90", info);
		}

		[Fact]
		public void PageSizeSetOnAPageIsKept()
		{
			PDFDocument document = new PDFDocument();
			document.AddPage().Size = PDFPageSize.A0;
			PDFPage user = document.AddPage();
			user.Width = 500;
			user.Height = 700;
			user.Size = PDFPageSize.User;
			string info = Poppler.Run("pdfinfo", "-f 1 -l 2 \"" + Poppler.Save(document) + "\"");

			Assert.Matches(@"Page\s+1 size:\s+2380 x 3368", info);
			Assert.Matches(@"Page\s+2 size:\s+500 x 700", info);
		}

		[Fact]
		public void ShapesAreDrawnWhereTheyWereDrawn()
		{
			PDFDocument document = new PDFDocument();
			PDFCanvas canvas = document.AddPage().Canvas;
			canvas.DrawRectangle(null, new PDFBrush(new PDFRgbColor(255, 0, 0)), 100, 100, 50, 40, 0);
			canvas.DrawEllipse(null, new PDFBrush(new PDFRgbColor(0, 0, 255)), 300, 100, 100, 100, 0);
			canvas.DrawLine(new PDFPen(new PDFRgbColor(0, 255, 0), 4), 100, 300, 400, 300);
			PDFPath path = new PDFPath();
			path.MoveTo(100, 400);
			path.LineTo(200, 400);
			path.LineTo(100, 500);
			path.CloseSubpath();
			canvas.DrawPath(null, new PDFBrush(new PDFRgbColor(0, 0, 0)), path);
			int[,] pixels = Poppler.Render(Poppler.Save(document), 1);

			Assert.Equal(0xFF0000, pixels[125, 120]);
			Assert.Equal(0xFFFFFF, pixels[125, 150]);
			Assert.Equal(0x0000FF, pixels[350, 150]);
			// The corner of the ellipse's box stays white.
			Assert.Equal(0xFFFFFF, pixels[305, 105]);
			Assert.Equal(0x00FF00, pixels[250, 300]);
			Assert.Equal(0x000000, pixels[120, 420]);
			Assert.Equal(0xFFFFFF, pixels[180, 480]);
		}

		[Fact]
		public void DeviceColoursFillInTheirSpace()
		{
			PDFDocument document = new PDFDocument();
			PDFCanvas canvas = document.AddPage().Canvas;
			canvas.DrawRectangle(null, new PDFBrush(new PDFGrayColor(0.5)), 100, 100, 50, 50, 0);
			canvas.DrawRectangle(null, new PDFBrush(new PDFCmykColor(0, 1, 1, 0)), 200, 100, 50, 50, 0);
			int[,] pixels = Poppler.Render(Poppler.Save(document), 1);

			int gray = pixels[125, 125];
			Assert.InRange(gray >> 16, 120, 135);
			Assert.Equal(gray >> 16, gray & 0xFF);
			int red = pixels[225, 125];
			Assert.True((red >> 16) > 200 && ((red >> 8) & 0xFF) < 80 && (red & 0xFF) < 80, red.ToString("X6"));
		}

		[Fact]
		public void TextInTheStandardFontsIsAlignedAtItsPoint()
		{
			PDFDocument document = new PDFDocument();
			PDFCanvas canvas = document.AddPage().Canvas;
			canvas.DrawText("Leftword", new PDFFont(PDFFontFace.Helvetica, 12), null, Black, 100, 100, 0, PDFTextAlign.TopLeft);
			canvas.DrawText("Centreword", new PDFFont(PDFFontFace.TimesRoman, 12), null, Black, 300, 200, 0, PDFTextAlign.TopCenter);
			canvas.DrawText("Rightword", new PDFFont(PDFFontFace.Courier, 12), null, Black, 500, 300, 0, PDFTextAlign.TopRight);
			var words = Poppler.Words(Poppler.Save(document), 1);

			var left = words.Single(w => w.Item1 == "Leftword");
			Assert.InRange(left.Item2, 99.5, 100.5);
			Assert.InRange(left.Item3, 99, 103);
			var centre = words.Single(w => w.Item1 == "Centreword");
			Assert.InRange((centre.Item2 + centre.Item4) / 2, 299.5, 300.5);
			var right = words.Single(w => w.Item1 == "Rightword");
			// Courier is 600 units a glyph: nine glyphs at 12 points are 64.8 points wide.
			Assert.InRange(right.Item4, 499.5, 500.5);
			Assert.InRange(right.Item2, 500 - 64.8 - 0.5, 500 - 64.8 + 0.5);
		}

		[Fact]
		public void LongTextWrapsInsideItsBox()
		{
			PDFDocument document = new PDFDocument();
			PDFTextFormatOptions options = new PDFTextFormatOptions();
			options.Align = PDFTextAlign.TopLeft;
			document.AddPage().Canvas.DrawText("The flow test compares the delivered volume with the volume the pump was set to deliver over the test time.",
				new PDFFont(PDFFontFace.Helvetica, 12), null, Black, 50, 100, 200, 300, options);
			var words = Poppler.Words(Poppler.Save(document), 1).Where(w => w.Item3 > 90 && w.Item3 < 400).ToList();

			Assert.Equal(20, words.Count);
			Assert.All(words, w => Assert.InRange(w.Item4, 50, 250));
			Assert.True(words.Select(w => Math.Round(w.Item3)).Distinct().Count() >= 3);
			Assert.Equal("The", words.OrderBy(w => w.Item3).ThenBy(w => w.Item2).First().Item1);
		}

		[Fact]
		public void DocumentInformationIsSaved()
		{
			PDFDocument document = new PDFDocument();
			document.AddPage();
			document.DocumentInformation = new PDFDocumentInformation();
			document.DocumentInformation.Title = "Flow report";
			document.DocumentInformation.Author = "Channel 1";
			document.DocumentInformation.Subject = "PCA";
			string info = Poppler.Run("pdfinfo", "\"" + Poppler.Save(document) + "\"");

			Assert.Contains("Title:           Flow report", info);
			Assert.Contains("Author:          Channel 1", info);
			Assert.Contains("Subject:         PCA", info);
		}

		[Fact]
		public void DocumentSavedToAStreamReadsBack()
		{
			PDFDocument document = new PDFDocument();
			document.AddPage().Canvas.DrawText("Streamed", new PDFFont(PDFFontFace.Helvetica, 12), null, Black, 100, 100, 0, PDFTextAlign.TopLeft);
			string path = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") + ".pdf");
			using (MemoryStream stream = new MemoryStream())
			{
				document.Save(stream);
				File.WriteAllBytes(path, stream.ToArray());
			}

			Assert.Contains("Streamed", Poppler.Text(path));
		}

		[Fact]
		public void EvaluationNoticeIsOnEachPageOnce()
		{
			PDFDocument document = new PDFDocument();
			document.AddPage();
			document.AddPage();
			document.Save(new MemoryStream());
			string path = Poppler.Save(document);

			for (int page = 1; page <= 2; page++)
			{
				var notice = Poppler.Words(path, page).Where(w => w.Item1 == "evaluation").ToList();
				// Once at the bottom and once at the top of the page, however often it is saved.
				Assert.Equal(2, notice.Count);
				Assert.True(notice.Min(w => w.Item3) < 30 && notice.Max(w => w.Item3) > 760);
			}
		}
	}
}
