using System;
using System.IO;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;
using GARSALIX.Components.PDF4NET;
using GARSALIX.Components.PDF4NET.Cos;
using GARSALIX.Components.PDF4NET.Cos.Filters;
using GARSALIX.Components.PDF4NET.Functions;
using GARSALIX.Components.PDF4NET.Graphics;
using GARSALIX.Components.PDF4NET.Graphics.ColorSpaces;
using GARSALIX.Components.PDF4NET.Security;
using Xunit;

namespace GARSALIX.Components.PDF4NET.Tests
{
	/// <summary>
	/// The rules the structure and security jobs rest on: the revision and permissions of the
	/// encryption, the AES padding, name-tree key order, outline relinking, layer contents on a
	/// second save and function evaluation.
	/// </summary>
	public class StructureRuleTests
	{
		private static string Encrypted(PDFSecurityManager security, bool metadata)
		{
			PDFDocument document = new PDFDocument();
			document.AddPage();
			document.DocumentInformation = new PDFDocumentInformation();
			document.DocumentInformation.Title = "Rules";
			if (metadata)
				document.Metadata = new PDFXMPMetadata();
			security.UserPassword = Encoding.ASCII.GetBytes("user");
			security.OwnerPassword = Encoding.ASCII.GetBytes("owner");
			document.SecurityManager = security;
			return Poppler.Save(document);
		}

		[Fact]
		public void EncryptionRevisionFollowsAlgorithmKeySizeAndMetadata()
		{
			var cases = new[]
			{
				Tuple.Create(EncryptionAlgorithm.RC4, EncryptionKeySize.Use40BitKey, true, "/Length 40\n/O", "/V 1\n/R 2"),
				Tuple.Create(EncryptionAlgorithm.RC4, EncryptionKeySize.Use128BitKey, true, "/Length 128\n/O", "/V 2\n/R 3"),
				Tuple.Create(EncryptionAlgorithm.RC4, EncryptionKeySize.Use128BitKey, false, "/CFM /V2", "/V 4\n/R 4"),
				Tuple.Create(EncryptionAlgorithm.RC4, EncryptionKeySize.Use40BitKey, false, "/CFM /V2", "/V 4\n/R 4"),
				Tuple.Create(EncryptionAlgorithm.Aes, EncryptionKeySize.Use40BitKey, true, "/CFM /AESV2", "/V 4\n/R 4"),
			};
			foreach (var c in cases)
			{
				PDFSecurityManager security = new PDFSecurityManager();
				security.EncryptionAlgorithm = c.Item1;
				security.KeySize = c.Item2;
				security.EncryptMetadata = c.Item3;
				string path = Encrypted(security, true);
				string file = Encoding.GetEncoding(28591).GetString(File.ReadAllBytes(path));

				Assert.Contains(c.Item4, file);
				Assert.Contains(c.Item5, file);
				// The keys are derived for the revision: the file opens with either password.
				Assert.Contains("Title:           Rules", Poppler.Run("pdfinfo", "-upw user \"" + path + "\""));
				Assert.Contains("Title:           Rules", Poppler.Run("pdfinfo", "-opw owner \"" + path + "\""));
				// With /EncryptMetadata false the XMP stream is written plain.
				Assert.Equal(!c.Item3, file.Contains("<x:xmpmeta"));
			}
		}

		[Fact]
		public void PermissionsFollowTheirFlags()
		{
			PDFSecurityManager security = new PDFSecurityManager();
			security.AllowExtractContent = false;
			security.AllowModifyDocument = false;
			security.AllowInteractiveEdit = false;
			string info = Poppler.Run("pdfinfo", "-upw user \"" + Encrypted(security, false) + "\"");

			Assert.Contains("print:yes copy:no change:no addNotes:no", info);
		}

		[Fact]
		public void AesOutputIsIvAndPaddedBlocksAndDecryptsBack()
		{
			byte[] key = Enumerable.Range(1, 16).Select(i => (byte)i).ToArray();
			byte[] iv = Enumerable.Range(100, 16).Select(i => (byte)i).ToArray();
			foreach (int length in new[] { 0, 15, 16, 17 })
			{
				byte[] data = Enumerable.Range(0, length).Select(i => (byte)(i * 7)).ToArray();
				byte[] encrypted = new AESEncryption(true, key, iv).decryptData(data);

				// A first block stands for the IV, then the data padded to whole blocks (a full
				// padding block when it already fills them).
				Assert.Equal(16 + (length / 16 + 1) * 16, encrypted.Length);
				byte[] firstBlock = encrypted.Take(16).ToArray();
				byte[] rest = encrypted.Skip(16).ToArray();
				Assert.Equal(data, new AESEncryption(false, key, firstBlock).decryptData(rest));
			}
		}

		[Fact]
		public void NameTreeKeysAreSortedInCollectionOrder()
		{
			PDFDocument document = new PDFDocument();
			document.AddPage();
			for (int i = 1; i <= 11; i++)
				document.Attachments.Add(new PDFDocumentAttachment { FileName = "file" + i + ".txt", FileData = new byte[] { (byte)i } });
			document.Attachments.Insert(0, new PDFDocumentAttachment { FileName = "first.txt", FileData = new byte[] { 0 } });
			string path = Poppler.Save(document);
			string file = Encoding.ASCII.GetString(File.ReadAllBytes(path));
			string names = Regex.Match(file, @"/Names \[(.*?)\]", RegexOptions.Singleline).Groups[1].Value;
			string[] keys = Regex.Matches(names, @"\((\w*)\)").Cast<Match>().Select(m => m.Groups[1].Value).ToArray();
			string list = Poppler.Run("pdfdetach", "-list \"" + path + "\"");

			Assert.Equal(12, keys.Length);
			Assert.Equal(keys.OrderBy(k => k, StringComparer.Ordinal), keys);
			Assert.Matches(@"1: first.txt\s+2: file1.txt", list);
			Assert.Matches(@"11: file10.txt\s+12: file11.txt", list);
		}

		[Fact]
		public void RemovingABookmarkRelinksItsSiblings()
		{
			PDFDocument document = new PDFDocument();
			document.AddPage();
			foreach (string title in new[] { "Flow", "Occlusion", "PCA" })
				document.Bookmarks.Add(new PDFBookmark { Title = title });
			document.Bookmarks.RemoveAt(1);
			string path = Poppler.Save(document);
			string file = Encoding.ASCII.GetString(File.ReadAllBytes(path));
			string xml = Poppler.Run("pdftohtml", "-xml -i -stdout -q \"" + path + "\" /tmp/relink");

			Assert.Matches(@"<item>Flow</item>\s*<item>PCA</item>\s*</outline>", xml);
			Assert.Matches(@"/Type /Outlines\s+/Count 2", file);
		}

		[Fact]
		public void SavingTwiceKeepsEachLayerOnce()
		{
			PDFDocument document = new PDFDocument();
			PDFPage page = document.AddPage();
			PDFLayer layer = page.Canvas.Layers.Add("Grid");
			document.Save(new MemoryStream());
			document.Save(new MemoryStream());
			PDFArray contents = page.Dictionary.GetArray("/Contents", null);

			Assert.Equal(1, Enumerable.Range(0, contents.Length).Count(i => contents.GetItem(i) == layer.Canvas.RawStream));
			Assert.Equal(1, Enumerable.Range(0, contents.Length).Count(i => contents.GetItem(i) == layer.EndMarker));
		}

		[Fact]
		public void FunctionsEvaluateAsTheirTypesSay()
		{
			// Type 0: the input is clamped to the domain, encoded to a sample index, rounded to
			// the nearest sample and decoded.
			PDFType0Function sampled = new PDFType0Function(new[] { 3 }, 8, InterpolationMode.Linear, new double[] { 0, 2 }, new double[] { 0, 1 }, new byte[] { 0, 51, 255 });
			sampled.Domain = new double[] { 0, 1 };
			sampled.Range = new double[] { 0, 1 };
			Assert.Equal(0.2, sampled.Process(new[] { 0.5 })[0], 6);
			Assert.Equal(1.0, sampled.Process(new[] { 0.8 })[0], 6);
			Assert.Equal(0.0, sampled.Process(new[] { -3.0 })[0], 6);

			// Type 2: C0 + x^N (C1 - C0) for each output.
			PDFType2Function exponential = new PDFType2Function(new double[] { 0, 1 }, new double[] { 1, 0 }, 2);
			exponential.Domain = new double[] { 0, 1 };
			exponential.Range = new double[] { 0, 1, 0, 1 };
			double[] result = exponential.Process(new[] { 0.5 });
			Assert.Equal(0.25, result[0], 6);
			Assert.Equal(0.75, result[1], 6);

			// A separation colour goes through its tint transform to the alternate space.
			PDFSeparationColorSpace separation = new PDFSeparationColorSpace();
			separation.Colorant = "Ink";
			PDFType2Function tint = new PDFType2Function(new double[] { 1, 1, 1 }, new double[] { 0, 0, 1 }, 1);
			tint.Domain = new double[] { 0, 1 };
			tint.Range = new double[] { 0, 1, 0, 1, 0, 1 };
			separation.AlternateColorSpace = new PDFDeviceColorSpace(PDFDeviceColorSpaceType.DeviceRGB);
			separation.TintTransform = tint;
			PDFRgbColor half = separation.GetColor(new[] { 0.5 });
			Assert.Equal(new byte[] { 128, 128, 255 }, new[] { half.R, half.G, half.B });
		}
	}
}
