using System;
using System.IO;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;
using GARSALIX.Components.PDF4NET;
using GARSALIX.Components.PDF4NET.Actions;
using GARSALIX.Components.PDF4NET.Annotations;
using GARSALIX.Components.PDF4NET.Graphics;
using GARSALIX.Components.PDF4NET.Security;
using Xunit;

namespace GARSALIX.Components.PDF4NET.Tests
{
	/// <summary>
	/// One test a job of the document structure and security: bookmarks, attachments, document
	/// JavaScript and actions, custom properties and XMP metadata, encryption. Each is read back
	/// with poppler-utils.
	/// </summary>
	public class StructureJobTests
	{
		[Fact]
		public void BookmarksGoToTheirPages()
		{
			PDFDocument document = new PDFDocument();
			document.AddPage();
			PDFPage second = document.AddPage();
			PDFPage third = document.AddPage();
			PDFBookmark results = Bookmark("Results", second);
			results.Bookmarks.Add(Bookmark("Channel 2", third));
			results.DisplayStyle = PDFBookmarkDisplayStyle.Bold;
			document.Bookmarks.Add(Bookmark("Settings", document.Pages[0]));
			document.Bookmarks.Add(results);
			string xml = Poppler.Run("pdftohtml", "-xml -i -stdout -q \"" + Poppler.Save(document) + "\" /tmp/pdf4net-outline");

			string outline = Regex.Match(xml, "<outline>.*</outline>", RegexOptions.Singleline).Value;
			Assert.Matches("<item page=\"1\">Settings</item>\\s*<item page=\"2\">Results</item>\\s*<outline>\\s*<item page=\"3\">Channel 2</item>", outline);
		}

		private static PDFBookmark Bookmark(string title, PDFPage page)
		{
			PDFPageDestination destination = new PDFPageDestination();
			destination.Page = page;
			PDFGoToAction action = new PDFGoToAction();
			action.Destination = destination;
			PDFBookmark bookmark = new PDFBookmark();
			bookmark.Title = title;
			bookmark.Action = action;
			return bookmark;
		}

		[Fact]
		public void AttachmentsAreListedAndDetached()
		{
			PDFDocument document = new PDFDocument();
			document.AddPage();
			PDFDocumentAttachment log = new PDFDocumentAttachment();
			log.FileName = "run.log";
			log.FileData = Encoding.ASCII.GetBytes("flow 10.0 ml/h\n");
			log.MimeType = "text/plain";
			PDFDocumentAttachment csv = new PDFDocumentAttachment();
			csv.FileName = "results.csv";
			csv.FileData = Encoding.ASCII.GetBytes("1;2;3\n");
			document.Attachments.Add(log);
			document.Attachments.Add(csv);
			string path = Poppler.Save(document);
			string list = Poppler.Run("pdfdetach", "-list \"" + path + "\"");
			string saved = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"));
			Poppler.Run("pdfdetach", "-save 1 -o \"" + saved + "\" \"" + path + "\"");

			Assert.Contains("2 embedded files", list);
			Assert.Matches("1: run.log\\s+2: results.csv", list);
			Assert.Equal("flow 10.0 ml/h\n", File.ReadAllText(saved));
		}

		[Fact]
		public void DocumentJavaScriptAndActionsAreSaved()
		{
			PDFDocument document = new PDFDocument();
			document.AddPage().OpenAction = new PDFJavaScriptAction("report();");
			document.JavaScripts.Add("function report() { app.alert('report'); }");
			document.BeforePrintAction = new PDFJavaScriptAction("this.print;");
			// A short script set after a long one is stored plain, not marked compressed.
			PDFJavaScript shortened = new PDFJavaScript("function report() { app.alert('long'); }");
			shortened.Script = "go();";
			document.JavaScripts.Add(shortened);
			string js = Poppler.Run("pdfinfo", "-js \"" + Poppler.Save(document) + "\"");

			Assert.Contains("function report() { app.alert('report'); }", js);
			Assert.Contains("report();", js);
			Assert.Contains("this.print;", js);
			Assert.Contains("go();", js);
		}

		[Fact]
		public void CustomPropertiesAndXmpMetadataAreSaved()
		{
			PDFDocument document = new PDFDocument();
			document.AddPage();
			document.DocumentInformation = new PDFDocumentInformation();
			document.DocumentInformation.Title = "Occlusion";
			document.DocumentInformation.CustomProperties["Serial"] = "IPA-3400-17";
			document.Metadata = new PDFXMPMetadata();
			string path = Poppler.Save(document);
			string custom = Poppler.Run("pdfinfo", "-custom \"" + path + "\"");
			string meta = Poppler.Run("pdfinfo", "-meta \"" + path + "\"");

			Assert.Matches("Serial:\\s+IPA-3400-17", custom);
			Assert.Contains("<x:xmpmeta", meta);
			Assert.Contains("Occlusion", meta);
		}

		[Fact]
		public void ViewerPreferencesAreInTheCatalog()
		{
			PDFDocument document = new PDFDocument();
			document.AddPage();
			document.ViewerPreferences = new PDFViewerPreferences();
			document.ViewerPreferences.HideToolbar = true;
			document.ViewerPreferences.DisplayDocTitle = true;
			document.DisplayMode = PDFDisplayMode.UseOutlines;
			document.PageLayout = PDFPageLayout.TwoColumnLeft;
			string file = Encoding.ASCII.GetString(File.ReadAllBytes(Poppler.Save(document)));
			string catalog = Regex.Match(file, @"/Type /Catalog.*?endobj", RegexOptions.Singleline).Value;

			Assert.Matches(@"/ViewerPreferences <<[^>]*/HideToolbar true", catalog);
			Assert.Matches(@"/ViewerPreferences <<[^>]*/DisplayDocTitle true", catalog);
			Assert.Contains("/PageMode /UseOutlines", catalog);
			Assert.Contains("/PageLayout /TwoColumnLeft", catalog);
		}

		[Fact]
		public void LinksCarryTheirActions()
		{
			PDFDocument document = new PDFDocument();
			PDFPage page = document.AddPage();
			PDFPageDestination local = new PDFPageDestination();
			local.Page = document.AddPage();
			PDFRemotePageDestination remote = new PDFRemotePageDestination();
			remote.PageNumber = 2;
			PDFAction[] actions =
			{
				new PDFGoToAction { Destination = local },
				new PDFRemoteGoToAction { FileName = "calibration.pdf", Destination = remote },
				new PDFJavaScriptAction("app.alert('flow');"),
				new PDFNamedAction(NamedAction.LastPage),
				new PDFSubmitFormAction("http://localhost/results", SubmitDataFormat.HTML),
			};
			for (int i = 0; i < actions.Length; i++)
			{
				page.Canvas.DrawText("Link" + i, new Graphics.Fonts.PDFFont(Graphics.Fonts.PDFFontFace.Helvetica, 12), null, new PDFBrush(new PDFRgbColor(0, 0, 0)), 100, 100 + 30 * i, 0, PDFTextAlign.TopLeft);
				PDFLinkAnnotation link = new PDFLinkAnnotation();
				link.Rectangle = new System.Drawing.RectangleF(95, 95 + 30 * i, 80, 20);
				link.Action = actions[i];
				// Clearing the mouse-up action leaves the link's own action in place.
				link.MouseUp = null;
				page.Annotations.Add(link);
			}
			string path = Poppler.Save(document);
			string xml = Poppler.Run("pdftohtml", "-xml -i -stdout -q \"" + path + "\" /tmp/links");
			string file = Encoding.ASCII.GetString(File.ReadAllBytes(path));

			Assert.Contains("<a href=\"links.html#2\">Link0</a>", xml);
			Assert.Contains("<a href=\"calibration.pdf\">Link1</a>", xml);
			Assert.Contains("Link Annotation Activated:\napp.alert('flow');", Poppler.Run("pdfinfo", "-js \"" + path + "\""));
			Assert.Matches(@"/S /Named\s+/N /LastPage", file);
			Assert.Matches(@"/S /SubmitForm\s+/F << /Type /Filespec /FS /URL /F \(http://localhost/results\) >>\s+/Flags 4", file);
		}

		[Fact]
		public void StampsShowTheirAppearance()
		{
			PDFDocument document = new PDFDocument();
			PDFPage page = document.AddPage();
			PDFStampAnnotation standard = new PDFStampAnnotation("Approved");
			standard.Rectangle = new System.Drawing.RectangleF(100, 100, 100, 50);
			page.Annotations.Add(standard);
			PDFStampAnnotation custom = new PDFStampAnnotation("Final");
			custom.Rectangle = new System.Drawing.RectangleF(300, 100, 100, 50);
			page.Annotations.Add(custom);
			PDFAnnotationAppearance appearance = new PDFAnnotationAppearance();
			appearance.Width = 100;
			appearance.Height = 50;
			appearance.Canvas.DrawRectangle(null, new PDFBrush(new PDFRgbColor(255, 0, 0)), 0, 0, 100, 25, 0);
			custom.Appearance = appearance;
			int[,] pixels = Poppler.Render(Poppler.Save(document), 1);

			// The standard appearances are missing art: the stamp is blank.
			Assert.Equal(0xFFFFFF, pixels[150, 125]);
			Assert.Equal(0xFF0000, pixels[350, 110]);
			Assert.Equal(0xFFFFFF, pixels[350, 140]);
		}

		[Fact]
		public void EncryptedFileOpensOnlyWithItsPassword()
		{
			PDFDocument document = new PDFDocument();
			document.AddPage().Canvas.DrawText("Secret", new Graphics.Fonts.PDFFont(Graphics.Fonts.PDFFontFace.Helvetica, 12), null, new PDFBrush(new PDFRgbColor(0, 0, 0)), 100, 100, 0, PDFTextAlign.TopLeft);
			document.DocumentInformation = new PDFDocumentInformation();
			document.DocumentInformation.Title = "Locked report";
			PDFSecurityManager security = new PDFSecurityManager();
			security.EncryptionAlgorithm = EncryptionAlgorithm.Aes;
			security.UserPassword = Encoding.ASCII.GetBytes("user");
			security.OwnerPassword = Encoding.ASCII.GetBytes("owner");
			security.AllowPrint = false;
			document.SecurityManager = security;
			string path = Poppler.Save(document);

			Assert.Throws<InvalidOperationException>(() => Poppler.Run("pdfinfo", "\"" + path + "\""));
			Assert.Throws<InvalidOperationException>(() => Poppler.Run("pdfinfo", "-upw wrong \"" + path + "\""));
			string info = Poppler.Run("pdfinfo", "-upw user \"" + path + "\"");
			Assert.Contains("Title:           Locked report", info);
			Assert.Matches("Encrypted:\\s+yes \\(print:no copy:yes change:yes addNotes:yes algorithm:AES", info);
			Assert.Contains("Title:           Locked report", Poppler.Run("pdfinfo", "-opw owner \"" + path + "\""));
			Assert.Contains("Secret", Poppler.Run("pdftotext", "-upw user \"" + path + "\" -"));
		}
	}
}
