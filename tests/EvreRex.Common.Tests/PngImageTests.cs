using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using Xunit;

namespace EvreRex.Common.Tests
{
	public class PngImageTests
	{
		/// <summary>
		/// Writes a 4x4 PNG, left half red and right half transparent, beside the library.
		/// </summary>
		private static string WritePng(string name)
		{
			string folder = EvreRex.Common.Environment.EnvironmentInformation.GetAppPath();
			using (var bmp = new Bitmap(4, 4, PixelFormat.Format32bppArgb))
			{
				for (int x = 0; x < 2; x++)
					for (int y = 0; y < 4; y++)
						bmp.SetPixel(x, y, Color.Red);
				bmp.Save(Path.Combine(folder, name), ImageFormat.Png);
			}
			return name;
		}

		[Fact]
		public void LoadsAPngByFileNameAndDrawsIt()
		{
			using (var image = new PngImage())
			{
				image.ImageFromFile = WritePng("pngimage-test.png");
				Assert.Equal(new Size(4, 4), image.Size);
				using (var target = new Bitmap(40, 40))
				using (var g = Graphics.FromImage(target))
				{
					g.Clear(Color.White);
					image.Draw(g, new Rectangle(0, 0, 40, 40));
					Assert.Equal(Color.Red.ToArgb(), target.GetPixel(8, 20).ToArgb());
					Assert.Equal(Color.White.ToArgb(), target.GetPixel(32, 20).ToArgb());
				}
			}
		}

		[Fact]
		public void MissingFileFailsToLoad()
		{
			using (var image = new PngImage())
			{
				var e = Assert.Throws<Exception>(() => image.LoadImageFromFile("no-such-image.png"));
				Assert.Contains("Failed to load image", e.Message);
				Assert.Throws<Exception>(() => image.Draw(Graphics.FromImage(new Bitmap(2, 2)), new Rectangle(0, 0, 2, 2)));
			}
		}
	
		[Fact]
		public void CollectionForwardsChangesAndDisposesRemovedImages()
		{
			using (var images = new PngImageCollection())
			{
				var changes = new System.Collections.Generic.List<string>();
				images.PropertyChanged += (s, e) => changes.Add(e.PropertyName);
				var image = new PngImage();
				images.Add(image);
				image.ImageFromFile = WritePng("pngimage-collection.png");
				Assert.Equal("PngImageCollection_OnInserted", changes[0]);
				Assert.Equal("PngImageCollection_ImageFromFile", changes[changes.Count - 1]);

				images.RemoveAt(0);
				Assert.Null(image.ImageInDesignerOnly);
				image.ImageFromFile = "pngimage-collection.png";
				Assert.Equal("PngImageCollection_OnRemoved", changes[changes.Count - 1]);
			}
		}
	}
}
