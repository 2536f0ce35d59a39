using System.Drawing;
using System.Windows.Forms;
using Xunit;

namespace EvreRex.RoundTextBox.Tests
{
    public class RoundTextBoxTests
    {
        /// <summary>
        /// A box as the program's entry forms set one up (frmKeypad_55x45_v2.Designer.vb).
        /// </summary>
        private static RoundTextBox Box()
        {
            RoundTextBox box = new RoundTextBox();
            box.BackColor = Color.White;
            box.Font = new Font(FontFamily.GenericSansSerif, 16, FontStyle.Regular);
            box.Location = new Point(57, 49);
            box.Size = new Size(300, 50);
            return box;
        }

        [Fact]
        public void TypingInsertsAtTheCaretAndBackspaceAndDeleteRemove()
        {
            RoundTextBox box = Box();
            using (UI.Host(box))
            {
                int changed = 0;
                box.TextChanged += delegate { changed++; };
                box.Focus();

                UI.Type(box, "abd");
                UI.Key(box, Keys.Left);
                UI.Type(box, "c");
                Assert.Equal("abcd", box.Text);
                Assert.Equal(4, changed);

                UI.Type(box, "\b");
                UI.Key(box, Keys.Home);
                UI.Key(box, Keys.Delete);
                Assert.Equal("bd", box.Text);

                box.Text = "xy";
                UI.Type(box, "z");
                Assert.Equal("xyz", box.Text);
            }
        }

        [Fact]
        public void ANumericOnlyBoxRefusesLettersAndStopsAtMaxLength()
        {
            // frmDuration_v3: the box starts full and selected, so typed digits replace it.
            RoundTextBox hours = Box();
            hours.TextAlign = TextAlignment.MiddleCenter;
            using (UI.Host(hours))
            {
                hours.Text = "005";
                hours.MaxLength = 3;
                hours.InputType = InputType.NumericOnly;
                hours.SelectAll();

                UI.Type(hours, "1a2-3 4");

                Assert.Equal("123", hours.Text);
            }
        }

        [Fact]
        public void AKeyPressHandlerThatSetsHandledKeepsTheCharacterOut()
        {
            // frmKeypad_55x45_v2 refuses characters a file name may not hold.
            RoundTextBox box = Box();
            box.KeyPress += delegate(object sender, KeyPressEventArgs e) { e.Handled = e.KeyChar == '?'; };
            using (UI.Host(box))
            {
                UI.Type(box, "a?b");
                Assert.Equal("ab", box.Text);
            }
        }

        [Fact]
        public void AnEmptyBoxDrawsItsShadowTextAndAPasswordBoxHidesItsText()
        {
            RoundTextBox box = Box();
            using (Form form = UI.Host(box))
            {
                form.BackColor = Color.Navy;
                Bitmap plain = UI.Paint(box);
                Assert.Equal(Color.Navy.ToArgb(), plain.GetPixel(0, 0).ToArgb());
                Assert.Equal(0, DarkPixels(plain));

                box.ShadowText = "Enter Step Title";
                Assert.True(DarkPixels(UI.Paint(box)) > 20);

                box.PasswordChar = '*';
                box.Text = "abc";
                Bitmap secret = UI.Paint(box);
                box.Text = "xyz";
                Assert.Equal(DarkPixels(secret), DarkPixels(UI.Paint(box)));
                box.PasswordChar = '\0';
                Assert.NotEqual(DarkPixels(secret), DarkPixels(UI.Paint(box)));
            }
        }

        /// <summary>
        /// Pixels inside the outline that are not white: drawn text.
        /// </summary>
        private static int DarkPixels(Bitmap bitmap)
        {
            int count = 0;
            for (int x = 15; x < bitmap.Width - 15; x++)
            {
                for (int y = 5; y < bitmap.Height - 5; y++)
                {
                    if (bitmap.GetPixel(x, y).GetBrightness() < 0.8f)
                    {
                        count++;
                    }
                }
            }
            return count;
        }

        [Fact]
        public void AMultilineBoxShowsAndAppendsLinesInsideItsRoundedFrame()
        {
            // frmMain.SystemSetup.vb appends received text to txtComInput.
            EvreRex.RoundTextBoxMultiline.RoundTextBoxMultiline terminal = new EvreRex.RoundTextBoxMultiline.RoundTextBoxMultiline();
            terminal.Font = new Font(FontFamily.GenericSansSerif, 9, FontStyle.Regular);
            terminal.OpacityPercent = 80;
            terminal.Radius = 16;
            terminal.Size = new Size(368, 303);
            using (Form form = UI.Host(terminal))
            {
                form.BackColor = Color.Navy;
                int changed = 0;
                terminal.TextChanged += delegate { changed++; };

                terminal.Text = "OK\r\n";
                terminal.Text += "F1=2.5\r\n";

                Assert.Equal("OK\r\nF1=2.5\r\n", terminal.Text);
                Assert.Equal(2, changed);
                TextBox lines = (TextBox)terminal.Controls[0];
                Assert.Equal(new[] { "OK", "F1=2.5", "" }, lines.Lines);
                Assert.True(lines.Multiline);
                Assert.True(new Rectangle(0, 0, 368, 303).Contains(lines.Bounds) && lines.Left >= 8 && lines.Top >= 8);

                Bitmap frame = UI.Paint(terminal);
                Assert.Equal(Color.Navy.ToArgb(), frame.GetPixel(0, 0).ToArgb());
                Color edge = frame.GetPixel(184, 3);
                Assert.True(edge.R > 150 && edge.B > edge.R && edge.ToArgb() != Color.White.ToArgb());
            }
        }
    }
}
