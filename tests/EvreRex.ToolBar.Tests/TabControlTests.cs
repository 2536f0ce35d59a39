using System.Drawing;
using System.Windows.Forms;
using EvreRex.Common.Layout;
using Xunit;

namespace EvreRex.ToolBar.Tests
{
    public class TabControlTests
    {
        /// <summary>
        /// A tab control set up as the program's main window sets up its own (frmMain.ViewAllLayout.vb).
        /// </summary>
        private static TabControl MainTabs(int pages)
        {
            TabControl tabs = new TabControl();
            tabs.ActiveTabBarPage = 0;
            tabs.ActiveTabColors.Color1 = Color.LightGray;
            tabs.ActiveTabColors.Color4 = Color.DimGray;
            tabs.Location = new Point(0, 0);
            tabs.MinMouseMove = 1000;
            tabs.SelectedTabIndex = 0;
            tabs.Size = new Size(800, 480);
            tabs.TabBarHeight = 60;
            for (int i = 0; i < pages; i++)
            {
                TabPage page = new TabPage();
                page.Title = "Channel " + (i + 1);
                page.TitleAlignment = (Alignment)4;
                tabs.TabPages.Add(page);
            }
            tabs.TabsPerPage = 6;
            return tabs;
        }

        [Fact]
        public void TouchingATabShowsItsPageAndRaisesSelectedTabIndexChanged()
        {
            TabControl tabs = MainTabs(6);
            using (UI.Host(tabs))
            {
                Assert.Equal(0, tabs.SelectedTabIndex);
                int raised = 0;
                tabs.SelectedTabIndexChanged += delegate { raised++; };

                UI.Touch(UI.TabBar(tabs), 2 * 800 / 6 + 20, 30);

                Assert.Equal(2, tabs.SelectedTabIndex);
                Assert.Equal(1, raised);
                Assert.Same(tabs.TabPages[2], tabs.SelectedTabPage);
                Assert.True(tabs.TabPages[2].Visible);
                Assert.False(tabs.TabPages[0].Visible);
                Assert.Equal(new Rectangle(0, 0, 800, 420), tabs.TabPages[2].Bounds);
            }
        }

        [Fact]
        public void TabsPerPageSetsTheSlotsAndTheTabBarPagesThroughTheTabs()
        {
            TabControl tabs = MainTabs(7);
            using (UI.Host(tabs))
            {
                ToolBar bar = UI.TabBar(tabs);
                UI.Touch(bar, 5 * 800 / 6 + 20, 30);
                Assert.Equal(5, tabs.SelectedTabIndex);

                tabs.ActiveTabBarPage = 1;
                UI.Touch(bar, 800 / 6 + 20, 30);
                Assert.Equal(5, tabs.SelectedTabIndex);

                UI.Touch(bar, 20, 30);
                Assert.Equal(6, tabs.SelectedTabIndex);
                Assert.True(tabs.TabPages[6].Visible);
            }
        }

        [Fact]
        public void ADisabledTabCannotBeSelected()
        {
            TabControl tabs = MainTabs(3);
            using (UI.Host(tabs))
            {
                tabs.TabPages[1].Enabled = false;
                int raised = 0;
                tabs.SelectedTabIndexChanged += delegate { raised++; };

                UI.Touch(UI.TabBar(tabs), 800 / 6 + 20, 30);

                Assert.Equal(0, tabs.SelectedTabIndex);
                Assert.Equal(0, raised);
                Assert.True(tabs.TabPages[0].Visible);
            }
        }

        [Fact]
        public void TheActiveTabIsPaintedInTheActiveTabColors()
        {
            TabControl tabs = MainTabs(3);
            using (UI.Host(tabs))
            {
                ToolBar bar = UI.TabBar(tabs);
                tabs.ActiveTabColors.Color1 = Color.Red;
                tabs.ActiveTabColors.Color4 = Color.Red;
                using (Bitmap shot = UI.Paint(bar))
                {
                    Assert.Equal(Color.Red.ToArgb(), shot.GetPixel(20, 10).ToArgb());
                    Assert.NotEqual(Color.Red.ToArgb(), shot.GetPixel(800 / 6 + 20, 10).ToArgb());
                }

                tabs.SelectedTabIndex = 1;
                tabs.ActiveTabColors.Color1 = Color.Blue;
                tabs.ActiveTabColors.Color4 = Color.Blue;
                using (Bitmap shot = UI.Paint(bar))
                {
                    Assert.Equal(Color.Blue.ToArgb(), shot.GetPixel(800 / 6 + 20, 10).ToArgb());
                    Assert.NotEqual(Color.Blue.ToArgb(), shot.GetPixel(20, 10).ToArgb());
                }
            }
        }

        [Fact]
        public void RemovingTheSelectedPageSelectsThePageBeforeIt()
        {
            TabControl tabs = MainTabs(3);
            using (UI.Host(tabs))
            {
                ToolBar bar = UI.TabBar(tabs);
                TabPage removed = tabs.TabPages[2];
                tabs.SelectedTabIndex = 2;

                tabs.TabPages.RemoveAt(2);

                Assert.Equal(1, tabs.SelectedTabIndex);
                Assert.True(tabs.TabPages[1].Visible);
                Assert.False(tabs.Controls.Contains(removed));
                Assert.Equal(2, bar.Tools.Count);
            }
        }

        [Fact]
        public void RemovingTheSelectedFirstPageSelectsThePageAfterIt()
        {
            TabControl tabs = MainTabs(3);
            using (UI.Host(tabs))
            {
                ToolBar bar = UI.TabBar(tabs);
                TabPage next = tabs.TabPages[1];

                tabs.TabPages.RemoveAt(0);

                Assert.Equal(0, tabs.SelectedTabIndex);
                Assert.Same(next, tabs.SelectedTabPage);
                Assert.True(next.Visible);
                Assert.False(tabs.TabPages[1].Visible);
                Assert.Equal(2, bar.Tools.Count);
            }
        }

        [Fact]
        public void AddingAPageFitsItBesideTheTabBarWithoutMovingItsControls()
        {
            TabPage page = new TabPage();
            Button button = new Button();
            button.Bounds = new Rectangle(100, 100, 40, 20);
            button.Anchor = AnchorStyles.Right | AnchorStyles.Bottom;
            page.Controls.Add(button);

            TabControl tabs = MainTabs(0);
            tabs.TabBarPosition = TabBarPositions.Top;
            tabs.TabPages.Add(page);

            Assert.Equal(new Rectangle(0, 60, 800, 420), page.Bounds);
            Assert.Equal(new Rectangle(100, 100, 40, 20), button.Bounds);
            Assert.Equal(AnchorStyles.Right | AnchorStyles.Bottom, button.Anchor);
        }

        [Fact]
        public void PagesPaintTheSharedBackgroundUnlessTheyHaveTheirOwn()
        {
            TabControl tabs = MainTabs(2);
            using (UI.Host(tabs))
            {
                Bitmap shared = new Bitmap(4, 4);
                using (Graphics g = Graphics.FromImage(shared)) g.Clear(Color.Green);
                tabs.StaticBackgroundImage = shared;
                Bitmap own = new Bitmap(4, 4);
                using (Graphics g = Graphics.FromImage(own)) g.Clear(Color.Orange);
                tabs.TabPages[1].BackgroundImage = own;

                // Pages paint their background at 70 % opacity over the tab control's.
                Color first, second;
                using (Bitmap shot = UI.Paint(tabs.TabPages[0])) first = shot.GetPixel(400, 200);
                using (Bitmap shot = UI.Paint(tabs.TabPages[1])) second = shot.GetPixel(400, 200);
                Assert.True(first.G > first.R + 50 && first.G > first.B + 50, first.ToString());
                Assert.True(second.R > second.G + 30 && second.G > second.B + 50, second.ToString());
                tabs.StaticBackgroundImage = null;
            }
        }
    }
}
