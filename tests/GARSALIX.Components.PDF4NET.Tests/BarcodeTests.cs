using System;
using System.Diagnostics;
using System.IO;
using GARSALIX.Components.PDF4NET.Graphics;
using GARSALIX.Components.PDF4NET.Graphics.Barcodes;
using GARSALIX.Components.PDF4NET.Graphics.Barcodes.Common;
using Xunit;

namespace GARSALIX.Components.PDF4NET.Tests
{
	/// <summary>
	/// Barcodes drawn on a page, rendered with pdftoppm and read back by zbarimg (zbar-tools), and
	/// their check digits, symbol patterns and DataMatrix sizes.
	/// </summary>
	public class BarcodeTests
	{
		/// <summary>Draws the barcodes one under the other and gives what zbarimg reads on the page.</summary>
		private static string Scan(string reader, params PDFBarcode[] barcodes)
		{
			PDFDocument document = new PDFDocument();
			PDFPage page = document.AddPage();
			double top = 30;
			foreach (PDFBarcode barcode in barcodes)
			{
				barcode.Left = 40;
				barcode.Top = top;
				barcode.Draw(page.Canvas);
				top += barcode.Height + 30;
			}
			string path = Poppler.Save(document);
			string image = Path.ChangeExtension(path, null);
			Poppler.Run("pdftoppm", "-r 200 -png -singlefile \"" + path + "\" \"" + image + "\"");
			return Read(reader, image + ".png");
		}

		/// <summary>Runs a barcode reader on an image and gives what it prints (its chatter on stderr aside).</summary>
		private static string Read(string reader, string image)
		{
			ProcessStartInfo info = new ProcessStartInfo(reader, "\"" + image + "\"");
			info.UseShellExecute = false;
			info.RedirectStandardOutput = true;
			info.RedirectStandardError = true;
			using (Process process = Process.Start(info))
			{
				string output = process.StandardOutput.ReadToEnd();
				process.StandardError.ReadToEnd();
				process.WaitForExit();
				return output;
			}
		}

		[Fact]
		public void LinearBarcodesEncodeTheirData()
		{
			string read = Scan("zbarimg",
				new PDFCode128Barcode("VALRETRO 2026 flow-test 12345678", 0, 0),
				new PDFCode128ABarcode("PUMP-4", 0, 0),
				new PDFCode128BBarcode("Pump b4", 0, 0),
				new PDFCode128CBarcode("20261215", 0, 0),
				new PDFCode39Barcode("IPA-3400", 0, 0),
				new PDFCode25InterleavedBarcode("123456", 0, 0),
				new PDFEAN13Barcode("400638133393", 0, 0),
				new PDFSSCC18Barcode("10614141234567890", 0, 0));
			Assert.Contains("CODE-128:VALRETRO 2026 flow-test 12345678", read);
			Assert.Contains("CODE-128:PUMP-4", read);
			Assert.Contains("CODE-128:Pump b4", read);
			Assert.Contains("CODE-128:20261215", read);
			Assert.Contains("CODE-39:IPA-3400", read);
			Assert.Contains("I2/5:123456", read);
			Assert.Contains("EAN-13:4006381333931", read);
			Assert.Contains("CODE-128:00106141412345678908", read);
		}

		[Fact]
		public void DataMatrixEncodesItsData()
		{
			PDFDataMatrixBarcode small = new PDFDataMatrixBarcode();
			small.Data = "123456";
			small.Encoding = DataMatrixEncoding.Auto;
			small.XDimension = 4;
			Assert.Equal("123456", Scan("dmtxread", small).Trim());
			PDFDataMatrixBarcode bytes = new PDFDataMatrixBarcode();
			bytes.Data = "Base 256 bytes";
			bytes.Encoding = DataMatrixEncoding.Base256;
			bytes.XDimension = 4;
			Assert.Equal(bytes.Data, Scan("dmtxread", bytes).Trim());
			PDFDataMatrixBarcode regions = new PDFDataMatrixBarcode();
			regions.Data = "VALRETRO IPA-3400, channel 1: flow 12.5 ml/h, occlusion";
			regions.XDimension = 3;
			Assert.Equal(regions.Data, Scan("dmtxread", regions).Trim());
		}

		[Fact]
		public void BarcodeTextStandsWhereItsLocationSays()
		{
			PDFDocument document = new PDFDocument();
			PDFPage page = document.AddPage();
			BarcodeTextLocation[] locations = { BarcodeTextLocation.Above, BarcodeTextLocation.Below, BarcodeTextLocation.None };
			string[] data = { "ABOVE", "BELOW", "NONE" };
			for (int i = 0; i < 3; i++)
			{
				PDFCode39Barcode barcode = new PDFCode39Barcode(data[i], 50, 100 + 150 * i);
				barcode.DataDisplayLocation = locations[i];
				barcode.Draw(page.Canvas);
			}
			var words = Poppler.Words(Poppler.Save(document), 1);
			var above = words.Find(w => w.Item1 == "ABOVE");
			var below = words.Find(w => w.Item1 == "BELOW");
			// Bars are 50 points high under or over 10-point text.
			Assert.InRange(above.Item5, 100, 112);
			Assert.InRange(below.Item3, 250 + 50, 250 + 52);
			Assert.Null(words.Find(w => w.Item1 == "NONE"));
		}

		[Fact]
		public void CheckSymbolsFollowEachFamilysRule()
		{
			// Weights 3 and 1 from the right, to the next ten (GS1: EAN, SSCC, interleaved 2 of 5).
			Assert.Equal('1', new PDFEAN13Barcode("400638133393", 0, 0).GetCheckSumSymbols()[0]);
			Assert.Equal('8', new PDFSSCC18Barcode("10614141234567890", 0, 0).GetCheckSumSymbols()[0]);
			PDFCode25InterleavedBarcode itf = new PDFCode25InterleavedBarcode("123456", 0, 0);
			itf.EnableCheckSum = true;
			Assert.Equal('5', itf.GetCheckSumSymbols()[0]);
			// Digit sum to the next ten after 11 or 13 digits (Planet): 1+2+...+9+0+1 = 46.
			Assert.Equal('4', new PDFPlanetBarcode("12345678901", 0, 0).GetCheckSumSymbols()[0]);
			// Weights 4 and 9 from the left (Identcode): 20+54+12+9+0+18+16+27+0+27+4 = 187.
			Assert.Equal('3', new PDFIdentcodeBarcode("56310243031", 0, 0).GetCheckSumSymbols()[0]);
			// Modulo 43 of the character values (Code 39): C12 O24 D13 E14 3 9 = 75, 75 % 43 = 32.
			PDFCode39Barcode code39 = new PDFCode39Barcode("CODE39", 0, 0);
			code39.EnableCheckSum = true;
			Assert.Equal('W', code39.GetCheckSumSymbols()[0]);
			// Weights 2 to 7 modulo 11 (PZN): 2+6+12+20+30+42 = 112, 112 % 11 = 2.
			Assert.Equal('2', new PDFPZNBarcode("123456", 0, 0).GetCheckSumSymbols()[0]);
			// Modulo 103 of start and position-weighted values (Code 128 C): 105+20+52+36+60 = 273.
			Assert.Equal((char)67, new PDFCode128CBarcode("20261215", 0, 0).GetCheckSumSymbols()[0]);
		}

		[Fact]
		public void Code128SymbolsCarryElevenModules()
		{
			Assert.Equal(107, Code128Patterns.Widths.Length);
			for (int value = 0; value < 106; value++)
			{
				int modules = 0;
				foreach (char c in Code128Patterns.Widths[value])
					modules += c - '0';
				Assert.Equal(11, modules);
				Assert.Equal(value, Array.IndexOf(Code128Patterns.Widths, Code128Patterns.Widths[value]));
			}
			// A single character still ends in its check symbol: start A 103 + 'A' 33 = 136 % 103 = 33.
			PDFCode128Barcode single = new PDFCode128Barcode("A", 0, 0);
			char check = single.GetCheckSumSymbols()[0];
			Assert.Equal(33, ((BarcodeSymbol)single.BarcodeSymbols[check]).CheckValue);
		}

		[Fact]
		public void DataMatrixTakesTheSmallestSizeThatHoldsItsData()
		{
			Func<string, DataMatrixEncoding, double> side = (data, encoding) =>
			{
				PDFDataMatrixBarcode barcode = new PDFDataMatrixBarcode();
				barcode.Data = data;
				barcode.Encoding = encoding;
				barcode.XDimension = 1;
				return barcode.Width - 2;
			};
			// Capacities: 10x10 3 codewords, 12x12 5, 14x14 8, 26x26 44, 32x32 62.
			// ASCII: a codeword a character; numeric: a codeword a digit pair; base 256: latch and length too.
			Assert.Equal(14, side("123456", DataMatrixEncoding.ASCII));
			Assert.Equal(10, side("123456", DataMatrixEncoding.Auto));
			Assert.Equal(12, side("1234567", DataMatrixEncoding.Auto));
			Assert.Equal(12, side("ABC", DataMatrixEncoding.Base256));
			Assert.Equal(32, side(new string('A', 45), DataMatrixEncoding.ASCII));
			PDFDataMatrixBarcode tooSmall = new PDFDataMatrixBarcode();
			tooSmall.Data = "ABCDEFG";
			tooSmall.SymbolSize = DataMatrixSymbolSize.Size10x10;
			Assert.Throws<BarcodeEncodingException>(() => tooSmall.Draw(new PDFDocument().AddPage().Canvas));
		}
	}
}
