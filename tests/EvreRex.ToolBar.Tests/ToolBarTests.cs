using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Windows.Forms;
using EvreRex.Common;
using Xunit;

namespace EvreRex.ToolBar.Tests
{
    public class ToolBarTests
    {
        /// <summary>
        /// A 400 by 60 tool bar of the given number of tools, four to a page.
        /// </summary>
        private static ToolBar Bar(int tools)
        {
            ToolBar bar = new ToolBar();
            bar.Size = new Size(400, 60);
            for (int i = 0; i < tools; i++)
            {
                Tool tool = new Tool();
                tool.Text = "Tool " + i;
                bar.Tools.Add(tool);
            }
            return bar;
        }

        [Fact]
        public void KeysAndTouchesSelectTools()
        {
            ToolBar bar = Bar(4);
            using (UI.Host(bar))
            {
                bar.KeyNavigation.KeyNavigation = true;
                List<int> changes = new List<int>();
                bar.SelectedToolIndexChanged += delegate { changes.Add(bar.SelectedToolIndex); };
                int pressedAgain = 0;
                bar.SelectedToolPressedAgain += delegate { pressedAgain++; };

                UI.Touch(bar, 150, 30);
                UI.Key(bar, Keys.Right);
                UI.Key(bar, Keys.Right);
                Assert.Equal(3, bar.KeyNavigation.HighlightedToolIndex);
                Assert.Equal(1, bar.SelectedToolIndex);

                UI.Key(bar, Keys.Enter);
                UI.Touch(bar, 350, 30);

                Assert.Equal(new[] { 1, 3 }, changes);
                Assert.Equal(1, pressedAgain);
            }
        }

        [Fact]
        public void TheHighlightStopsAtTheLastToolAndEscapeTakesItBackToTheSelection()
        {
            ToolBar bar = Bar(3);
            using (UI.Host(bar))
            {
                bar.KeyNavigation.KeyNavigation = true;
                bar.SelectedToolIndex = 1;
                for (int i = 0; i < 4; i++) UI.Key(bar, Keys.Right);
                Assert.Equal(2, bar.KeyNavigation.HighlightedToolIndex);

                UI.Key(bar, Keys.Escape);
                Assert.Equal(1, bar.KeyNavigation.HighlightedToolIndex);

                UI.Key(bar, Keys.Down);
                Assert.Equal(1, bar.KeyNavigation.HighlightedToolIndex);
                Assert.Equal(1, bar.SelectedToolIndex);
            }
        }

        [Fact]
        public void SwipingPagesAWideToolBar()
        {
            ToolBar bar = Bar(10);
            using (UI.Host(bar))
            {
                UI.Swipe(bar, 300, 30, 100, 30);
                Assert.Equal(1, bar.ActivePage);

                UI.Touch(bar, 150, 30);
                Assert.Equal(5, bar.SelectedToolIndex);

                UI.Swipe(bar, 100, 30, 300, 30);
                Assert.Equal(0, bar.ActivePage);
            }
        }

        [Fact]
        public void PagingStopsAtTheLastPageUnlessContinuousScrollWrapsAround()
        {
            ToolBar bar = Bar(10);
            using (UI.Host(bar))
            {
                for (int i = 0; i < 3; i++) UI.Swipe(bar, 300, 30, 100, 30);
                UI.Paint(bar).Dispose();
                Assert.Equal(2, bar.ActivePage);

                UI.Touch(bar, 150, 30);
                Assert.Equal(9, bar.SelectedToolIndex);
                UI.Touch(bar, 250, 30);
                Assert.Equal(9, bar.SelectedToolIndex);

                bar.ContinuousScroll = true;
                UI.Swipe(bar, 300, 30, 100, 30);
                UI.Paint(bar).Dispose();
                Assert.Equal(0, bar.ActivePage);
                UI.Swipe(bar, 100, 30, 300, 30);
                UI.Paint(bar).Dispose();
                Assert.Equal(2, bar.ActivePage);
            }
        }

        [Fact]
        public void ToolsShowTheImageAndTextColourOfTheirState()
        {
            ToolBar bar = Bar(0);
            bar.UseGradientBackground = false;
            bar.BackColor = Color.Black;
            bar.DisplayCursor = false;
            bar.ShowToolsSeparators = false;
            foreach (Color color in new[] { Color.Red, Color.Blue, Color.Lime })
            {
                bar.Images.Add(Png(color));
            }
            for (int i = 0; i < 3; i++)
            {
                Tool tool = new Tool();
                tool.Text = "MMMM";
                tool.Font = tool.FontSelected = new Font(FontFamily.GenericSansSerif, 14, FontStyle.Bold);
                tool.ForeColor = Color.White;
                tool.ForeColorSelected = Color.Yellow;
                tool.ImageIndex = 0;
                tool.ImageSelectedIndex = 1;
                tool.ImageHighlightedIndex = 2;
                bar.Tools.Add(tool);
            }
            using (UI.Host(bar))
            {
                bar.KeyNavigation.KeyNavigation = true;
                bar.SelectedToolIndex = 1;
                UI.Key(bar, Keys.Right);
                bar.Tools[0].Enabled = false;
                using (Bitmap shot = UI.Paint(bar))
                {
                    // Each image is fitted to the slot's height at the left (10 x 20 becomes 27 x 54).
                    Assert.Equal(Color.Red.ToArgb(), shot.GetPixel(8, 6).ToArgb());
                    Assert.Equal(Color.Blue.ToArgb(), shot.GetPixel(108, 6).ToArgb());
                    Assert.Equal(Color.Lime.ToArgb(), shot.GetPixel(208, 6).ToArgb());
                    Assert.Equal(Color.Black.ToArgb(), shot.GetPixel(40, 6).ToArgb());
                    Assert.True(Has(shot, new Rectangle(0, 0, 100, 60), Color.Gray));
                    Assert.True(Has(shot, new Rectangle(100, 0, 100, 60), Color.Yellow));
                    Assert.False(Has(shot, new Rectangle(0, 0, 400, 60), Color.White));
                }
            }
        }

        private static PngImage Png(Color color)
        {
            using (Bitmap bitmap = new Bitmap(10, 20))
            using (MemoryStream stream = new MemoryStream())
            {
                using (Graphics g = Graphics.FromImage(bitmap)) g.Clear(color);
                bitmap.Save(stream, ImageFormat.Png);
                stream.Position = 0;
                PngImage image = new PngImage();
                image.LoadImageFromStream(stream);
                return image;
            }
        }

        private static bool Has(Bitmap shot, Rectangle area, Color color)
        {
            for (int x = area.Left; x < area.Right; x++)
                for (int y = area.Top; y < area.Bottom; y++)
                    if (shot.GetPixel(x, y).ToArgb() == color.ToArgb()) return true;
            return false;
        }
    }
}
