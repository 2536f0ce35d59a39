using System;
using System.IO;
using GARSALIX.Components.PDF4NET;
using GARSALIX.Components.PDF4NET.Graphics;
using GARSALIX.Components.PDF4NET.Graphics.Fonts;
using GARSALIX.Components.PDF4NET.Graphics.Shapes;

namespace PdfExample
{
	/// <summary>
	/// Writes a PDF that uses each job of the library: pages of several sizes, lines, rectangles,
	/// ellipses, paths, text in the standard fonts with alignment and wrapping, device colours and
	/// the document information. Usage: PdfExample [output.pdf]
	/// </summary>
	internal static class Program
	{
		private static int Main(string[] args)
		{
			string fileName = args.Length > 0 ? args[0] : "example.pdf";

			PDFDocument document = new PDFDocument();
			document.DocumentInformation = new PDFDocumentInformation();
			document.DocumentInformation.Title = "PDF4NET example";
			document.DocumentInformation.Author = "VALRETRO";

			// Page 1: shapes and colours.
			PDFPage page = document.AddPage();
			PDFCanvas canvas = page.Canvas;
			PDFPen blackPen = new PDFPen(new PDFRgbColor(0, 0, 0), 2);
			canvas.DrawLine(blackPen, 50, 50, 550, 50);
			canvas.DrawRectangle(blackPen, new PDFBrush(new PDFRgbColor(255, 0, 0)), 50, 80, 200, 100, 0);
			canvas.DrawEllipse(new PDFPen(new PDFCmykColor(1, 0, 0, 0), 1), new PDFBrush(new PDFGrayColor(0.5)), 300, 80, 200, 100, 0);
			PDFPath path = new PDFPath();
			path.MoveTo(50, 250);
			path.LineTo(150, 350);
			path.LineTo(250, 250);
			path.CloseSubpath();
			canvas.DrawPath(blackPen, new PDFBrush(new PDFRgbColor(0, 0, 255)), path);

			// Text in the standard fonts with alignment.
			PDFBrush textBrush = new PDFBrush(new PDFRgbColor(0, 0, 0));
			canvas.DrawText("Helvetica left", new PDFFont(PDFFontFace.Helvetica, 14), null, textBrush, 50, 400, 0, PDFTextAlign.TopLeft);
			canvas.DrawText("Times centred", new PDFFont(PDFFontFace.TimesRoman, 14), null, textBrush, 306, 430, 0, PDFTextAlign.TopCenter);
			canvas.DrawText("Courier right", new PDFFont(PDFFontFace.Courier, 14), null, textBrush, 550, 460, 0, PDFTextAlign.TopRight);

			// Page 2: wrapped text on an A4 landscape page.
			document.PageSize = PDFPageSize.A4;
			document.PageOrientation = PDFPageOrientation.Landscape;
			PDFPage second = document.AddPage();
			PDFTextFormatOptions options = new PDFTextFormatOptions();
			options.Align = PDFTextAlign.TopLeft;
			second.Canvas.DrawText("An infusion pump analyser measures flow, occlusion pressure and PCA boluses on four channels. " +
				"This paragraph is wrapped into a box of 300 points.", new PDFFont(PDFFontFace.Helvetica, 12), null, textBrush, 50, 50, 300, 200, options);

			StructurePages.Add(document);
			MediaPages.Add(document);
			StructurePages.SaveSecured(Path.Combine(Path.GetDirectoryName(Path.GetFullPath(fileName)), "example-secured.pdf"));
			document.Save(fileName);
			using (MemoryStream stream = new MemoryStream())
			{
				document.Save(stream);
				Console.WriteLine("{0}: {1} pages, {2} bytes", fileName, document.Pages.Count, stream.Length);
			}
			return 0;
		}
	}
}
