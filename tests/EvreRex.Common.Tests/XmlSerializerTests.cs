using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Text;
using System.Windows.Forms;
using EvreRex.Common.Drawing;
using EvreRex.Common.Layout;
using EvreRex.Common.Xml;
using Xunit;

namespace EvreRex.Common.Tests
{
	public class Gauge : DoubleBufferingControl
	{
		public int Value { get; set; }
		public string Caption { get; set; }
		public Color Needle { get; set; }
		public Font LabelFont { get; set; }
		public Size Dial { get; set; }
		public GradientFillDirection Direction { get; set; }
		public Margins Inner { get; set; }

		protected override void Draw(Graphics gxOff) { }
		protected override void DrawBackGround(Graphics gxBack) { }
	}

	public class XmlSerializerTests
	{
		/// <summary>
		/// The UserControl properties, but for the few the test keeps.
		/// </summary>
		private static string[] Excluded()
		{
			var keep = new HashSet<string> { "BackColor", "Width", "Height", "Left", "Top", "Right", "Bottom" };
			var names = new List<string>();
			foreach (var p in typeof(UserControl).GetProperties())
				if (!keep.Contains(p.Name))
					names.Add(p.Name);
			return names.ToArray();
		}

		[Fact]
		public void SavesAControlsPropertiesAndLoadsThemBack()
		{
			var saved = new MemoryStream();
			using (var gauge = new Gauge
			{
				Value = 7, Caption = "abc", Needle = Color.FromArgb(255, 10, 20, 30),
				LabelFont = new Font(FontFamily.GenericSansSerif, 12, FontStyle.Bold), Dial = new Size(3, 4),
				Direction = GradientFillDirection.LeftToRight, Inner = new Margins(1, 2, 3, 4),
				OpacityPercent = 40, BackColor = Color.Red, Size = new Size(33, 44)
			})
			{
				new XmlSerializer(gauge, Excluded()).SaveToXml(saved);
			}
			using (var loaded = new Gauge())
			{
				new XmlSerializer(loaded, Excluded()).LoadFromXml(new MemoryStream(saved.ToArray()));
				Assert.Equal(7, loaded.Value);
				Assert.Equal("abc", loaded.Caption);
				Assert.Equal(Color.FromArgb(255, 10, 20, 30).ToArgb(), loaded.Needle.ToArgb());
				Assert.Equal(12, loaded.LabelFont.Size);
				Assert.Equal(FontStyle.Bold, loaded.LabelFont.Style);
				Assert.Equal(new Size(3, 4), loaded.Dial);
				Assert.Equal(GradientFillDirection.LeftToRight, loaded.Direction);
				Assert.Equal(new[] { 1, 2, 3, 4 }, new[] { loaded.Inner.Left, loaded.Inner.Top, loaded.Inner.Right, loaded.Inner.Bottom });
				Assert.Equal(40, loaded.OpacityPercent);
				Assert.Equal(Color.Red.ToArgb(), loaded.BackColor.ToArgb());
				Assert.Equal(new Size(33, 44), loaded.Size);
			}
		}

		[Fact]
		public void ExcludedPropertiesAreNeitherSavedNorLoaded()
		{
			var saved = new MemoryStream();
			using (var gauge = new Gauge { Value = 7, Caption = "abc", LabelFont = SystemFonts.DefaultFont })
			{
				var excluded = new List<string>(Excluded()) { "Caption" };
				new XmlSerializer(gauge, excluded.ToArray()).SaveToXml(saved);
			}
			string xml = Encoding.UTF8.GetString(saved.ToArray());
			Assert.Contains("<Value", xml);
			Assert.DoesNotContain("Caption", xml);
		}

		[Fact]
		public void RejectsADocumentOfAnotherControlOrBadColour()
		{
			using (var gauge = new Gauge())
			{
				var serializer = new XmlSerializer(gauge, Excluded());
				Assert.Throws<InvalidXmlDocumentException>(() =>
					serializer.LoadFromXml(new MemoryStream(Encoding.UTF8.GetBytes("<Panel version=\"1\"><Value type=\"System.Int32\">1</Value></Panel>"))));
				Assert.Throws<InvalidXmlDocumentException>(() =>
					serializer.LoadFromXml(new MemoryStream(Encoding.UTF8.GetBytes("<Gauge version=\"1\"><Needle type=\"System.Drawing.Color\">1, 2</Needle></Gauge>"))));
			}
		}
	}
}
