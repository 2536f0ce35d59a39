using System;
using GARSALIX.Components.PDF4NET;
using GARSALIX.Components.PDF4NET.Functions;
using GARSALIX.Components.PDF4NET.Graphics;
using GARSALIX.Components.PDF4NET.Graphics.ColorSpaces;
using GARSALIX.Components.PDF4NET.Graphics.Shadings;
using Xunit;

namespace GARSALIX.Components.PDF4NET.Tests
{
	/// <summary>
	/// One test a job of the graphics beyond the device colours: shadings, shading and tiling
	/// patterns, the indexed, DeviceN and CalRGB spaces, and layers; each page is rendered with
	/// pdftoppm and its pixels read.
	/// </summary>
	public class ShadingLayerTests
	{
		private static int Red(int rgb) { return rgb >> 16; }
		private static int Green(int rgb) { return (rgb >> 8) & 0xFF; }
		private static int Blue(int rgb) { return rgb & 0xFF; }

		[Fact]
		public void AxialShadingBlendsFromStartToEnd()
		{
			PDFDocument document = new PDFDocument();
			PDFAxialShading shading = new PDFAxialShading();
			shading.StartColor = new PDFRgbColor(255, 0, 0);
			shading.EndColor = new PDFRgbColor(0, 0, 255);
			shading.StartPoint = new PDFPoint(100, 0);
			shading.EndPoint = new PDFPoint(500, 0);
			document.AddPage().Canvas.DrawShading(shading);
			int[,] pixels = Poppler.Render(Poppler.Save(document), 1);

			Assert.Equal(0xFF0000, pixels[102, 400] & 0xF0F0F0 | 0x0F0000);
			int middle = pixels[300, 400];
			Assert.InRange(Red(middle), 110, 145);
			Assert.InRange(Blue(middle), 110, 145);
			Assert.True(Blue(pixels[498, 400]) > 245 && Red(pixels[498, 400]) < 10);
			// Not extended: white outside the axis.
			Assert.Equal(0xFFFFFF, pixels[50, 400]);
		}

		[Fact]
		public void RadialShadingGrowsFromItsCentre()
		{
			PDFDocument document = new PDFDocument();
			PDFRadialShading shading = new PDFRadialShading();
			shading.StartColor = new PDFGrayColor(0);
			shading.EndColor = new PDFGrayColor(1);
			shading.StartCircleCenter = new PDFPoint(300, 300);
			shading.EndCircleCenter = new PDFPoint(300, 300);
			shading.EndCircleRadius = 100;
			document.AddPage().Canvas.DrawShading(shading);
			int[,] pixels = Poppler.Render(Poppler.Save(document), 1);

			Assert.InRange(Red(pixels[300, 300]), 0, 10);
			Assert.InRange(Red(pixels[350, 300]), 115, 140);
			Assert.InRange(Red(pixels[300, 250]), 115, 140);
		}

		[Fact]
		public void GradientBrushSpansItsShape()
		{
			PDFDocument document = new PDFDocument();
			PDFLinearGradientPattern gradient = new PDFLinearGradientPattern(new PDFRgbColor(0, 0, 0), new PDFRgbColor(0, 255, 0), true);
			PDFBrush brush = new PDFBrush(new PDFShadingPatternColor(gradient));
			PDFCanvas canvas = document.AddPage().Canvas;
			canvas.DrawRectangle(null, brush, 100, 100, 200, 50, 0);
			int[,] pixels = Poppler.Render(Poppler.Save(document), 1);

			Assert.InRange(Green(pixels[102, 125]), 0, 10);
			Assert.InRange(Green(pixels[200, 125]), 115, 140);
			Assert.InRange(Green(pixels[297, 125]), 245, 255);
			Assert.Equal(0xFFFFFF, pixels[200, 160]);
		}

		[Fact]
		public void TilingPatternRepeatsItsCell()
		{
			PDFDocument document = new PDFDocument();
			PDFTilingPattern pattern = new PDFTilingPattern(20, 20);
			pattern.Canvas.DrawRectangle(null, new PDFBrush(new PDFRgbColor(0, 0, 255)), 0, 0, 10, 10, 0);
			document.AddPage().Canvas.DrawRectangle(null, new PDFBrush(new PDFTilingPatternColor(pattern)), 100, 100, 200, 200, 0);
			int[,] pixels = Poppler.Render(Poppler.Save(document), 1);

			Assert.Equal(0x0000FF, pixels[105, 105]);
			Assert.Equal(0xFFFFFF, pixels[115, 105]);
			Assert.Equal(0x0000FF, pixels[245, 165]);
			Assert.Equal(0xFFFFFF, pixels[245, 175]);
		}

		[Fact]
		public void IndexedDeviceNAndCalRgbColoursFill()
		{
			PDFDocument document = new PDFDocument();
			PDFCanvas canvas = document.AddPage().Canvas;
			PDFIndexedColorSpace palette = new PDFIndexedColorSpace(new PDFDeviceColorSpace(PDFDeviceColorSpaceType.DeviceRGB), 1, new byte[] { 255, 255, 0, 0, 128, 0 });
			PDFIndexedColor second = new PDFIndexedColor(palette);
			second.ColorIndex = 1;
			canvas.DrawRectangle(null, new PDFBrush(second), 100, 100, 50, 50, 0);
			// Ink A gives red and blue, ink B green.
			PDFType4Function tint = new PDFType4Function(System.Text.Encoding.ASCII.GetBytes("{ exch dup 3 -1 roll exch }"));
			tint.Domain = new double[] { 0, 1, 0, 1 };
			tint.Range = new double[] { 0, 1, 0, 1, 0, 1 };
			PDFDeviceNColor magenta = new PDFDeviceNColor(new PDFDeviceNColorSpace(new[] { "Ink A", "Ink B" }, new PDFDeviceColorSpace(PDFDeviceColorSpaceType.DeviceRGB), tint));
			magenta.ColorComponents = new double[] { 1, 0 };
			canvas.DrawRectangle(null, new PDFBrush(magenta), 200, 100, 50, 50, 0);
			PDFCalRgbColor calibrated = new PDFCalRgbColor(new PDFCalRgbColorSpace());
			calibrated.Green = 1;
			canvas.DrawRectangle(null, new PDFBrush(calibrated), 300, 100, 50, 50, 0);
			int[,] pixels = Poppler.Render(Poppler.Save(document), 1);

			Assert.Equal(0x008000, pixels[125, 125]);
			int m = pixels[225, 125];
			Assert.True(Red(m) > 240 && Green(m) < 15 && Blue(m) > 240, m.ToString("X6"));
			int g = pixels[325, 125];
			Assert.True(Green(g) > 200 && Red(g) < 100 && Blue(g) < 100, g.ToString("X6"));
		}

		[Fact]
		public void HiddenLayerIsNotDrawn()
		{
			PDFDocument document = new PDFDocument();
			PDFPage page = document.AddPage();
			page.Canvas.DrawRectangle(null, new PDFBrush(new PDFRgbColor(0, 0, 0)), 100, 100, 50, 50, 0);
			PDFLayer shown = page.Canvas.Layers.Add("Grid");
			shown.Canvas.DrawRectangle(null, new PDFBrush(new PDFRgbColor(255, 0, 0)), 200, 100, 50, 50, 0);
			PDFLayer hidden = page.Canvas.Layers.Add("Notes");
			hidden.Visible = false;
			hidden.Canvas.DrawRectangle(null, new PDFBrush(new PDFRgbColor(0, 0, 255)), 300, 100, 50, 50, 0);
			document.Save(new System.IO.MemoryStream());
			int[,] pixels = Poppler.Render(Poppler.Save(document), 1);

			Assert.Equal(0x000000, pixels[125, 125]);
			Assert.Equal(0xFF0000, pixels[225, 125]);
			Assert.Equal(0xFFFFFF, pixels[325, 125]);
		}
	}
}
