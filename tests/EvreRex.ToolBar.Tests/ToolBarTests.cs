using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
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
        public void ToolsShowTheirTextInTheColourOfTheirState()
        {
            ToolBar bar = Bar(0);
            bar.UseGradientBackground = false;
            bar.BackColor = Color.Black;
            bar.DisplayCursor = false;
            bar.ShowToolsSeparators = false;
            for (int i = 0; i < 2; i++)
            {
                Tool tool = new Tool();
                tool.Text = "MMMM";
                tool.Font = new Font(FontFamily.GenericSansSerif, 14, FontStyle.Bold);
                tool.FontSelected = tool.Font;
                tool.ForeColor = Color.White;
                tool.ForeColorSelected = Color.Yellow;
                bar.Tools.Add(tool);
            }
            using (UI.Host(bar))
            {
                bar.SelectedToolIndex = 1;
                bar.Tools[0].Enabled = false;
                using (Bitmap shot = UI.Paint(bar))
                {
                    Assert.True(Has(shot, new Rectangle(0, 0, 100, 60), Color.Gray));
                    Assert.False(Has(shot, new Rectangle(0, 0, 100, 60), Color.White));
                    Assert.True(Has(shot, new Rectangle(100, 0, 100, 60), Color.Yellow));
                    Assert.False(Has(shot, new Rectangle(200, 0, 200, 60), Color.Yellow));
                }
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
