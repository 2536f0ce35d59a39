using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Xunit;

namespace EvreRex.MessageBox.Tests
{
    public class MessageBoxTests
    {
        // The jobs: the component as the program sets it up, and the static Show.

        [Fact]
        public void MessageBoxShowsWhatTheCallerSetAndReturnsTheButtonReleased()
        {
            UI.Run(() =>
            {
                using (Form parent = new Form())
                using (Container components = new Container())
                {
                    MessageBox box = new MessageBox(components);
                    box.TitleFont = new Font(FontFamily.GenericSansSerif, 24, FontStyle.Regular);
                    box.Font = new Font(FontFamily.GenericSansSerif, 16, FontStyle.Regular);
                    box.FontButtons = new Font(FontFamily.GenericSansSerif, 16, FontStyle.Regular);
                    box.Buttons = new[] { "Done", "Later" };
                    box.AutoSize = false;
                    box.Theme = Theme.Custom;
                    box.ThemeColors.BackColor = Color.SteelBlue;
                    box.ThemeColors.ButtonColorNormal.Color1 = Color.LightSteelBlue;
                    box.ThemeColors.ButtonColorNormal.Color2 = Color.LightSteelBlue;
                    box.ThemeColors.ButtonColorNormal.Color3 = Color.LightSteelBlue;
                    box.ThemeColors.ButtonColorNormal.Color4 = Color.LightSteelBlue;
                    box.Size = new Size(600, 300);
                    box.Opacity = 100;
                    box.Title = "Prime channel 1";
                    box.Text = "Open the clamp.";
                    string text = null, title = null;
                    string[] buttons = null;
                    Size size = Size.Empty;
                    Rectangle covered = Rectangle.Empty;
                    Color body = Color.Empty, later = Color.Empty;
                    UI.ShowAndClick(() => { box.ShowDialog(parent); return 0; }, 1, panel =>
                    {
                        covered = panel.Parent.Bounds;
                        text = panel.Text;
                        title = panel.GetTitle();
                        buttons = UI.Buttons(panel);
                        size = panel.Size;
                        using (Bitmap shown = UI.Paint(panel))
                        {
                            body = shown.GetPixel(20, 150);
                            Rectangle button = panel.GetButtonBounds(1);
                            later = shown.GetPixel(button.X + 6, button.Y + button.Height / 2);
                        }
                    });
                    Assert.Equal(1, box.ClickedButtonIndex);
                    Assert.Equal("Open the clamp.", text);
                    Assert.Equal("Prime channel 1", title);
                    Assert.Equal(new[] { "Done", "Later" }, buttons);
                    Assert.Equal(new Size(600, 300), size);
                    Assert.Equal(Screen.PrimaryScreen.Bounds, covered);
                    Assert.True(UI.Near(Color.SteelBlue, body), body.ToString());
                    Assert.True(UI.Near(Color.LightSteelBlue, later), later.ToString());
                }
            });
        }

        [Fact]
        public void ModalShowReturnsTheButtonReleased()
        {
            UI.Run(() =>
            {
                string[] buttons = null;
                int result = UI.ShowAndClick(() => MessageBoxModal.Show(null, "Save the sequence?", "Sequence",
                    MessageBoxButtons.YesNoCancel, MessageBoxDefaultButton.Button1), 2, panel => buttons = UI.Buttons(panel));
                Assert.Equal(2, result);
                Assert.Equal(new[] { "Yes", "No", "Cancel" }, buttons);
            });
        }

        // The rules the jobs rest on.

        [Fact]
        public void DefaultsStandAsTheirIdsWithoutTheEncodedStrings()
        {
            UI.Run(() =>
            {
                using (MessageBox box = new MessageBox())
                {
                    Assert.Equal(1220512889.ToString("X"), box.Title);
                    Assert.Equal(new[] { 1220512864.ToString("X"), 1220513532.ToString("X") }, box.Buttons);
                    Assert.Equal(10f, box.Font.Size);
                }
            });
        }

        [Fact]
        public void EachThemePaintsItsOwnColoursAndOpacityLetsTheBackgroundThrough()
        {
            UI.Run(() =>
            {
                using (MessageBoxPanel panel = new MessageBoxPanel())
                {
                    panel.Size = new Size(300, 200);
                    panel.SetButtons(new[] { "OK" });
                    panel.SetOpacityPercentValue(100);
                    Theme[] themes = { Theme._Default, Theme.Gray, Theme.LightBlue, Theme.DarkRed };
                    foreach (Theme theme in themes)
                    {
                        panel.SetTheme(theme);
                        ThemeColors colours = MessageBoxPanel.GetThemeColorsFor(theme);
                        Rectangle button = panel.GetButtonBounds(0);
                        using (Bitmap b = UI.Paint(panel))
                        {
                            Assert.True(UI.Near(colours.BackColor, b.GetPixel(150, 100)), theme + " body");
                            Assert.True(UI.Near(colours.GradientFillFromColor, b.GetPixel(150, 1), 12), theme + " title band");
                            Assert.True(UI.Near(colours.ButtonColorSelected.Color1, b.GetPixel(button.X + 6, button.Y + 1), 12), theme + " button");
                        }
                    }
                    Assert.Equal(4, themes.Select(t => MessageBoxPanel.GetThemeColorsFor(t).BackColor).Distinct().Count());

                    Bitmap black = new Bitmap(300, 200);
                    using (Graphics g = Graphics.FromImage(black)) g.Clear(Color.Black);
                    panel.SetCachedBackground(black);
                    panel.SetOpacityPercentValue(50);
                    Color back = MessageBoxPanel.GetThemeColorsFor(Theme.DarkRed).BackColor;
                    using (Bitmap b = UI.Paint(panel))
                        Assert.True(UI.Near(Color.FromArgb(back.R * 127 / 255, back.G * 127 / 255, back.B * 127 / 255), b.GetPixel(150, 100)));
                }
            });
        }

        [Fact]
        public void ThemeChoiceDecidesTheColoursAndOnlyCustomTakesTheCallers()
        {
            UI.Run(() =>
            {
                using (MessageBox box = new MessageBox())
                {
                    box.Theme = Theme.DarkRed;
                    Assert.Equal(Color.DarkRed, box.ThemeColors.BackColor);
                }
                ThemeColors custom = new ThemeColors();
                custom.BackColor = Color.SteelBlue;
                MessageBoxModal.Theme = Theme.Gray;
                MessageBoxModal.ThemeColors = custom;
                Assert.Equal(MessageBoxPanel.GetThemeColorsFor(Theme.Gray).BackColor, MessageBoxModal.ThemeColors.BackColor);
                MessageBoxModal.Theme = Theme.Custom;
                MessageBoxModal.ThemeColors = custom;
                Assert.Same(custom, MessageBoxModal.ThemeColors);
            });
        }

        [Fact]
        public void AutoCloseConfirmsTheDefaultButtonAfterTheDelay()
        {
            UI.Run(() =>
            {
                using (Form parent = new Form())
                using (MessageBox box = new MessageBox())
                {
                    box.Buttons = new[] { "Yes", "No", "Cancel" };
                    box.DefaultButton = 2;
                    box.AutoCloseDelay = 300;
                    Stopwatch watch = Stopwatch.StartNew();
                    try { box.ShowDialog(parent); }
                    finally { MessageBoxModal.AutoCloseDelay = 0; }
                    Assert.Equal(2, box.ClickedButtonIndex);
                    Assert.InRange(watch.ElapsedMilliseconds, 300, 20000);
                }
            });
        }

        [Fact]
        public void OneToThreeButtonsShareTheBottomRowAndAnswerTheirOwnIndex()
        {
            UI.Run(() =>
            {
                for (int count = 1; count <= 3; count++)
                {
                    using (MessageBoxPanel panel = new MessageBoxPanel())
                    {
                        panel.Size = new Size(400, 200);
                        panel.SetButtons(Enumerable.Range(1, count).Select(i => "B" + i).ToArray());
                        int confirmed = -1;
                        panel.AddDismissed((sender, e) => confirmed = panel.GetConfirmedIndex());
                        Rectangle[] r = Enumerable.Range(0, count).Select(panel.GetButtonBounds).ToArray();
                        Assert.Equal(r[0].Left, 400 - r[count - 1].Right);
                        for (int i = 0; i < count; i++)
                        {
                            Assert.Equal(r[0].Width, r[i].Width);
                            Assert.Equal(r[0].Y, r[i].Y);
                            Assert.True(r[i].Bottom < 200 && r[i].Y > 100, "button " + i + " is in the bottom row");
                            if (i > 0) Assert.True(r[i].Left > r[i - 1].Right, "buttons " + (i - 1) + " and " + i + " overlap");
                            UI.Click(panel, UI.Centre(r[i]));
                            Assert.Equal(i, confirmed);
                        }
                        if (count > 1)
                        {
                            confirmed = -1;
                            UI.Press(panel, UI.Centre(r[0]), UI.Centre(r[1]));
                            Assert.Equal(-1, confirmed);
                        }
                    }
                }
            });
        }

        [Fact]
        public void AutoSizeFitsTheContentAndTheBoxIsCentred()
        {
            UI.Run(() =>
            {
                using (Form form = new Form())
                using (MessageBoxPanel panel = new MessageBoxPanel())
                {
                    form.ClientSize = new Size(800, 480);
                    form.Controls.Add(panel);
                    panel.SetButtons(new[] { "OK" });
                    panel.Text = "Short";
                    panel.CenterInParent();
                    Size small = panel.Size;
                    panel.Text = "A much longer line of text than the first one";
                    panel.CenterInParent();
                    Assert.True(panel.Width > small.Width, "wider for a longer line");
                    panel.Text = "One\nTwo\nThree\nFour";
                    panel.CenterInParent();
                    Assert.True(panel.Height > small.Height, "taller for more lines");
                    Assert.Equal(new Point((800 - panel.Width) / 2, (480 - panel.Height) / 2), panel.Location);
                    panel.SetAutoSize(false);
                    panel.Size = new Size(600, 280);
                    panel.CenterInParent();
                    Assert.Equal(new Rectangle(100, 100, 600, 280), panel.Bounds);
                }
            });
        }

        [Fact]
        public void IconShowsLeftOfTheText()
        {
            UI.Run(() =>
            {
                byte[] png;
                using (Bitmap red = new Bitmap(32, 32))
                using (MemoryStream stream = new MemoryStream())
                {
                    using (Graphics g = Graphics.FromImage(red)) g.Clear(Color.Red);
                    red.Save(stream, ImageFormat.Png);
                    png = stream.ToArray();
                }
                using (Form parent = new Form())
                using (MessageBox box = new MessageBox())
                {
                    box.LoadImageIconFromArray(png);
                    box.Text = "";
                    box.AutoSize = false;
                    box.Size = new Size(400, 200);
                    box.Opacity = 100;
                    Point[] red = null;
                    try
                    {
                        UI.ShowAndClick(() => { box.ShowDialog(parent); return 0; }, 0, panel =>
                        {
                            using (Bitmap b = UI.Paint(panel))
                                red = (from x in Enumerable.Range(0, b.Width) from y in Enumerable.Range(0, b.Height)
                                       where UI.Near(Color.Red, b.GetPixel(x, y)) select new Point(x, y)).ToArray();
                        });
                    }
                    finally { MessageBoxModal.SetPanelImage(null); }
                    Assert.InRange(red.Length, 32 * 32 - 64, 32 * 32);
                    Assert.True(red.All(p => p.X < 60), "the icon is at the left");
                }
            });
        }
    }
}
