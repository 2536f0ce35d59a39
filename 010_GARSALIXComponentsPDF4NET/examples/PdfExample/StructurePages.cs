using System.Drawing;
using System.IO;
using System.Text;
using GARSALIX.Components.PDF4NET;
using GARSALIX.Components.PDF4NET.Actions;
using GARSALIX.Components.PDF4NET.Annotations;
using GARSALIX.Components.PDF4NET.Functions;
using GARSALIX.Components.PDF4NET.Graphics;
using GARSALIX.Components.PDF4NET.Graphics.ColorSpaces;
using GARSALIX.Components.PDF4NET.Graphics.Fonts;
using GARSALIX.Components.PDF4NET.Graphics.Shadings;
using GARSALIX.Components.PDF4NET.Security;

namespace PdfExample
{
	/// <summary>
	/// The example's pages for the document structure, annotations, shadings, colour spaces,
	/// layers and security: each page says what it shows.
	/// </summary>
	internal static class StructurePages
	{
		private static readonly PDFFont Font = new PDFFont(PDFFontFace.Helvetica, 12);
		private static readonly PDFBrush Black = new PDFBrush(new PDFRgbColor(0, 0, 0));

		private static PDFPage Page(PDFDocument document, string title)
		{
			document.PageSize = PDFPageSize.Letter;
			document.PageOrientation = PDFPageOrientation.Portrait;
			PDFPage page = document.AddPage();
			page.Canvas.DrawText(title, new PDFFont(PDFFontFace.Helvetica, 16), null, Black, 50, 50, 0, PDFTextAlign.TopLeft);
			PDFPageDestination destination = new PDFPageDestination();
			destination.Page = page;
			PDFBookmark bookmark = new PDFBookmark();
			bookmark.Title = title;
			bookmark.Action = new PDFGoToAction { Destination = destination };
			document.Bookmarks.Add(bookmark);
			return page;
		}

		/// <summary>Adds the pages, bookmarks to them, attachments, scripts and properties.</summary>
		internal static void Add(PDFDocument document)
		{
			// Document structure: bookmarks (one a page), attachments, JavaScript, properties.
			PDFPage structure = Page(document, "Bookmarks, attachments, scripts and properties");
			document.Bookmarks[0].Bookmarks.Add(new PDFBookmark { Title = "First page", Action = new PDFGoToAction { Destination = new PDFPageDestination { Page = document.Pages[0] } } });
			document.Bookmarks[0].DisplayStyle = PDFBookmarkDisplayStyle.Bold;
			PDFDocumentAttachment attachment = new PDFDocumentAttachment();
			attachment.FileName = "readings.csv";
			attachment.MimeType = "text/csv";
			attachment.FileData = Encoding.ASCII.GetBytes("channel;flow ml/h\n1;10.0\n2;25.0\n");
			document.Attachments.Add(attachment);
			document.JavaScripts.Add("function showVersion() { app.alert('PDF4NET example'); }");
			document.DocumentInformation.CustomProperties["Device"] = "IPA-3400";
			document.Metadata = new PDFXMPMetadata();
			document.ViewerPreferences = new PDFViewerPreferences();
			document.ViewerPreferences.DisplayDocTitle = true;
			document.DisplayMode = PDFDisplayMode.UseOutlines;
			string[] lines = { "The outline holds a bookmark for each page.", "readings.csv is attached (pdfdetach -list).", "A document script and custom property Device are saved." };
			for (int i = 0; i < lines.Length; i++)
				structure.Canvas.DrawText(lines[i], Font, null, Black, 50, 90 + 20 * i, 0, PDFTextAlign.TopLeft);

			// Actions on links, and stamps.
			PDFPage links = Page(document, "Links, actions and stamps");
			PDFRemotePageDestination remote = new PDFRemotePageDestination();
			remote.PageNumber = 0;
			PDFAction[] actions =
			{
				new PDFGoToAction { Destination = new PDFPageDestination { Page = document.Pages[0] } },
				new PDFRemoteGoToAction { FileName = "example-secured.pdf", Destination = remote },
				new PDFNamedAction(NamedAction.LastPage),
				new PDFJavaScriptAction("showVersion();"),
				new PDFSubmitFormAction("http://localhost/submit", SubmitDataFormat.HTML),
			};
			string[] labels = { "Go to the first page", "Open example-secured.pdf", "Go to the last page", "Run a script", "Submit to localhost" };
			for (int i = 0; i < actions.Length; i++)
			{
				links.Canvas.DrawText(labels[i], Font, null, new PDFBrush(new PDFRgbColor(0, 0, 200)), 50, 90 + 25 * i, 0, PDFTextAlign.TopLeft);
				PDFLinkAnnotation link = new PDFLinkAnnotation();
				link.Rectangle = new RectangleF(45, 85 + 25 * i, 200, 20);
				link.Action = actions[i];
				links.Annotations.Add(link);
			}
			links.Canvas.DrawText("Stamps: Approved (standard, blank: its art is missing) and one with its own appearance.", Font, null, Black, 50, 240, 0, PDFTextAlign.TopLeft);
			PDFStampAnnotation approved = new PDFStampAnnotation("Approved");
			approved.Rectangle = new RectangleF(50, 270, 150, 50);
			links.Annotations.Add(approved);
			PDFStampAnnotation own = new PDFStampAnnotation("Final");
			own.Rectangle = new RectangleF(250, 270, 150, 50);
			links.Annotations.Add(own);
			PDFAnnotationAppearance appearance = new PDFAnnotationAppearance();
			appearance.Width = 150;
			appearance.Height = 50;
			appearance.Canvas.DrawRectangle(new PDFPen(new PDFRgbColor(0, 128, 0), 3), null, 2, 2, 146, 46, 0);
			appearance.Canvas.DrawText("FINAL", new PDFFont(PDFFontFace.Helvetica, 24), null, new PDFBrush(new PDFRgbColor(0, 128, 0)), 75, 12, 0, PDFTextAlign.TopCenter);
			own.Appearance = appearance;

			// Shadings and patterns.
			PDFPage shadings = Page(document, "Shadings and patterns");
			PDFAxialShading axial = new PDFAxialShading();
			axial.StartColor = new PDFRgbColor(255, 0, 0);
			axial.EndColor = new PDFRgbColor(0, 0, 255);
			axial.StartPoint = new PDFPoint(50, 0);
			axial.EndPoint = new PDFPoint(550, 0);
			PDFShadingPattern axialPattern = new PDFShadingPattern(axial);
			shadings.Canvas.DrawRectangle(null, new PDFBrush(new PDFShadingPatternColor(axialPattern)), 50, 90, 500, 60, 0);
			PDFRadialShading radial = new PDFRadialShading();
			radial.StartColor = new PDFRgbColor(255, 255, 0);
			radial.EndColor = new PDFRgbColor(0, 128, 0);
			radial.StartCircleCenter = new PDFPoint(150, 260);
			radial.EndCircleCenter = new PDFPoint(150, 260);
			radial.EndCircleRadius = 80;
			shadings.Canvas.DrawEllipse(null, new PDFBrush(new PDFShadingPatternColor(new PDFShadingPattern(radial))), 70, 180, 160, 160, 0);
			PDFLinearGradientPattern gradient = new PDFLinearGradientPattern(new PDFGrayColor(0), new PDFGrayColor(1), false);
			shadings.Canvas.DrawRectangle(null, new PDFBrush(new PDFShadingPatternColor(gradient)), 300, 180, 250, 160, 0);
			PDFTilingPattern tiles = new PDFTilingPattern(20, 20);
			tiles.Canvas.DrawEllipse(null, new PDFBrush(new PDFRgbColor(255, 128, 0)), 2, 2, 16, 16, 0);
			shadings.Canvas.DrawRectangle(new PDFPen(new PDFRgbColor(0, 0, 0), 1), new PDFBrush(new PDFTilingPatternColor(tiles)), 50, 380, 500, 100, 0);

			// Colour spaces.
			PDFPage colours = Page(document, "Indexed, DeviceN, CalRGB and separation colours");
			PDFIndexedColorSpace palette = new PDFIndexedColorSpace(new PDFDeviceColorSpace(PDFDeviceColorSpaceType.DeviceRGB), 2, new byte[] { 255, 0, 0, 0, 160, 0, 0, 0, 255 });
			for (int i = 0; i <= palette.MaxIndex; i++)
			{
				PDFIndexedColor entry = new PDFIndexedColor(palette);
				entry.ColorIndex = i;
				colours.Canvas.DrawRectangle(null, new PDFBrush(entry), 50 + 70 * i, 90, 60, 60, 0);
			}
			PDFType4Function tint = new PDFType4Function(Encoding.ASCII.GetBytes("{ exch dup 3 -1 roll exch }"));
			tint.Domain = new double[] { 0, 1, 0, 1 };
			tint.Range = new double[] { 0, 1, 0, 1, 0, 1 };
			PDFDeviceNColor inks = new PDFDeviceNColor(new PDFDeviceNColorSpace(new[] { "Ink A", "Ink B" }, new PDFDeviceColorSpace(PDFDeviceColorSpaceType.DeviceRGB), tint));
			inks.ColorComponents = new double[] { 1, 0.5 };
			colours.Canvas.DrawRectangle(null, new PDFBrush(inks), 300, 90, 60, 60, 0);
			PDFCalRgbColor calibrated = new PDFCalRgbColor(new PDFCalRgbColorSpace());
			calibrated.Blue = 0.8;
			colours.Canvas.DrawRectangle(null, new PDFBrush(calibrated), 370, 90, 60, 60, 0);
			colours.Canvas.DrawRectangle(null, new PDFBrush(PDFPantoneColor.FromName("PANTONE Yellow C")), 440, 90, 60, 60, 0);

			// Layers.
			PDFPage layered = Page(document, "Layers");
			layered.Canvas.DrawText("The grid layer is shown, the notes layer starts hidden.", Font, null, Black, 50, 90, 0, PDFTextAlign.TopLeft);
			PDFLayer grid = layered.Canvas.Layers.Add("Grid");
			for (int x = 50; x <= 550; x += 50)
				grid.Canvas.DrawLine(new PDFPen(new PDFRgbColor(128, 128, 128), 0.5), x, 120, x, 420);
			PDFLayer notes = layered.Canvas.Layers.Add("Notes");
			notes.Visible = false;
			notes.Canvas.DrawText("A hidden note.", Font, null, new PDFBrush(new PDFRgbColor(200, 0, 0)), 60, 200, 0, PDFTextAlign.TopLeft);
		}

		/// <summary>
		/// Writes a one-page file that opens with the user password "user" (owner "owner"),
		/// AES-encrypted, printing not allowed.
		/// </summary>
		internal static void SaveSecured(string fileName)
		{
			PDFDocument document = new PDFDocument();
			document.AddPage().Canvas.DrawText("This file opens with the password \"user\"; it may not be printed.", Font, null, Black, 50, 50, 0, PDFTextAlign.TopLeft);
			PDFSecurityManager security = new PDFSecurityManager();
			security.EncryptionAlgorithm = EncryptionAlgorithm.Aes;
			security.UserPassword = Encoding.ASCII.GetBytes("user");
			security.OwnerPassword = Encoding.ASCII.GetBytes("owner");
			security.AllowPrint = false;
			document.SecurityManager = security;
			document.Save(fileName);
		}
	}
}
