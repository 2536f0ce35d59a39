using System.Drawing;
using System.IO;
using GARSALIX.Components.PDF4NET;
using GARSALIX.Components.PDF4NET.Graphics;
using GARSALIX.Components.PDF4NET.Graphics.Barcodes;
using GARSALIX.Components.PDF4NET.Graphics.Fonts;
using GARSALIX.Components.PDF4NET.Graphics.Shapes;
using GARSALIX.Components.PDF4NET.Graphics.Shapes.Transparency;

namespace PdfExample
{
	/// <summary>
	/// The example's pages for embedded TrueType and CJK fonts, images with masks, and barcodes.
	/// The TrueType fonts come from the Debian packages fonts-dejavu-core and fonts-liberation.
	/// </summary>
	internal static class MediaPages
	{
		private static readonly PDFBrush Black = new PDFBrush(new PDFRgbColor(0, 0, 0));

		internal static void Add(PDFDocument document)
		{
			AddFontPage(document);
			AddImagePage(document);
			AddBarcodePage(document);
		}

		private static PDFPage Page(PDFDocument document, string title)
		{
			document.PageSize = PDFPageSize.Letter;
			document.PageOrientation = PDFPageOrientation.Portrait;
			PDFPage page = document.AddPage();
			page.Canvas.DrawText(title, new PDFFont(PDFFontFace.Helvetica, 16), null, Black, 50, 50, 0, PDFTextAlign.TopLeft);
			return page;
		}

		private static void AddFontPage(PDFDocument document)
		{
			PDFPage page = Page(document, "Fonts: embedded TrueType subsets (WinAnsi and Unicode) and CJK fonts");
			string dejaVu = "/usr/share/fonts/truetype/dejavu/DejaVuSans.ttf";
			string liberation = "/usr/share/fonts/truetype/liberation/LiberationSerif-Regular.ttf";
			if (File.Exists(liberation))
				page.Canvas.DrawText("Liberation Serif, WinAnsi: Café, 25 °C, ± 0.5 ml/h", new TrueTypeFont(liberation, 16, true), null, Black, 50, 100, 0, PDFTextAlign.TopLeft);
			if (File.Exists(dejaVu))
				page.Canvas.DrawText("DejaVu Sans, Unicode: Grüße, Ωμέγα, Привет", new TrueTypeFont(dejaVu, 16, true, true), null, Black, 50, 140, 0, PDFTextAlign.TopLeft);
			page.Canvas.DrawText("日本語のテキスト", new CJKFont(CJKFontFace.HeiseiMinchoW3, 16), null, Black, 50, 180, 0, PDFTextAlign.TopLeft);
		}

		private static void AddImagePage(PDFDocument document)
		{
			PDFPage page = Page(document, "Images: placed, scaled, rotated and masked");
			Bitmap bitmap = new Bitmap(64, 48);
			using (System.Drawing.Graphics g = System.Drawing.Graphics.FromImage(bitmap))
			{
				g.Clear(Color.SteelBlue);
				g.FillEllipse(Brushes.Gold, 8, 8, 48, 32);
			}
			PDFImage image = new PDFImage(bitmap);
			page.Canvas.DrawImage(image, 50, 100, 160, 120, 0);
			page.Canvas.DrawImage(image, 300, 100, 80, 60, 30);

			Bitmap circle = new Bitmap(64, 48);
			using (System.Drawing.Graphics g = System.Drawing.Graphics.FromImage(circle))
			{
				g.Clear(Color.Black);
				g.FillEllipse(Brushes.White, 0, 0, 64, 48);
			}
			PDFImage soft = new PDFImage(bitmap);
			soft.Mask = new PDFAlphaChannelMask(circle);
			page.Canvas.DrawImage(soft, 50, 300, 160, 120, 0);
			PDFImage keyed = new PDFImage(bitmap);
			keyed.Mask = new PDFColorImageMask(new PDFRgbColor(40, 100, 160), new PDFRgbColor(100, 150, 200));
			page.Canvas.DrawImage(keyed, 300, 300, 160, 120, 0);
		}

		private static void AddBarcodePage(PDFDocument document)
		{
			PDFPage page = Page(document, "Barcodes");
			PDFBarcode[] barcodes =
			{
				new PDFCode128Barcode("IPA-3400 ch1 12.5 ml/h", 50, 90),
				new PDFCode39Barcode("VALRETRO", 50, 590),
				new PDFEAN13Barcode("400638133393", 50, 190),
				new PDFUPCABarcode("03600029145", 330, 190),
				new PDFCode25InterleavedBarcode("12345678", 50, 290),
				new PDFSSCC18Barcode("10614141234567890", 330, 290),
				new PDFPostNetBarcode("12345", 50, 390),
				new PDFRM4SCCBarcode("SN34RD1A", 330, 390),
			};
			foreach (PDFBarcode barcode in barcodes)
				barcode.Draw(page.Canvas);
			PDFDataMatrixBarcode dataMatrix = new PDFDataMatrixBarcode();
			dataMatrix.Data = "VALRETRO IPA-3400 flow test, channel 1";
			dataMatrix.XDimension = 3;
			dataMatrix.Left = 400;
			dataMatrix.Top = 490;
			dataMatrix.Draw(page.Canvas);
		}
	}
}
