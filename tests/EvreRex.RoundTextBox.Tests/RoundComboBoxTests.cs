using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using EvreRex.RoundComboBox;
using Xunit;

namespace EvreRex.RoundTextBox.Tests
{
    public class RoundComboBoxTests
    {
        /// <summary>
        /// The day box of frmDateTime, bound to the days of a month.
        /// </summary>
        private static RoundComboBox.RoundComboBox DayBox(out List<string> days)
        {
            RoundComboBox.RoundComboBox box = new RoundComboBox.RoundComboBox();
            box.BackColor = Color.Empty;
            box.DropDownStyle = ComboBoxStyle.DropDownList;
            box.Location = new Point(21, 118);
            box.Size = new Size(87, 31);
            days = Enumerable.Range(1, 31).Select(d => d.ToString("00")).ToList();
            return box;
        }

        [Fact]
        public void ChoosingAnItemInTheOpenedListSelectsIt()
        {
            List<string> days;
            RoundComboBox.RoundComboBox box = DayBox(out days);
            using (Form form = UI.Host(box))
            {
                Font font = new Font(FontFamily.GenericSansSerif, 16, FontStyle.Regular);
                box.DataSource = days;
                box.Font = font;
                box.FontInList = font;
                box.MaxHeight = 300;
                box.ScrollBarWidth = 10;
                int changed = 0;
                box.SelectedItemChanged += delegate { changed++; };

                UI.Tap(box, 40, 15);
                Control list = form.Controls[0];
                Assert.NotSame(box, list);
                Assert.Equal(new Rectangle(21, 149, 87, 300), list.Bounds);
                ScrollBar bar = list.Controls.OfType<ScrollBar>().Single();
                Assert.True(bar.Visible);
                Assert.Equal(10, bar.Width);

                int row = font.Height + 8;
                UI.Tap(list, 20, 1 + 2 * row + row / 2);

                Assert.Equal(2, box.SelectedIndex);
                Assert.Equal("03", box.Text);
                Assert.Equal(1, changed);
                Assert.DoesNotContain(list, form.Controls.Cast<Control>());
            }
        }

        [Fact]
        public void ADropDownBoxTakesTypedCharactersAndBackspaceWhileADropDownListBoxOnlyChooses()
        {
            List<string> days;
            RoundComboBox.RoundComboBox dayBox = DayBox(out days);
            RoundComboBox.RoundComboBox commandBox = new RoundComboBox.RoundComboBox();
            commandBox.Location = new Point(12, 107);
            commandBox.Size = new Size(271, 32);
            using (UI.Host(dayBox, commandBox))
            {
                UI.Tap(commandBox, 40, 15);
                Assert.True(commandBox.Focused);
                UI.Type(commandBox, "SYS:SN?x\b");
                Assert.Equal("SYS:SN?", commandBox.Text);

                commandBox.Items = new string[] { "SYS:VER?" };
                commandBox.SelectedIndex = 0;
                UI.Type(commandBox, "\b");
                Assert.Equal(-1, commandBox.SelectedIndex);
                Assert.Equal("SYS:VER", commandBox.Text);

                dayBox.DataSource = days;
                UI.Type(dayBox, "7\b");
                Assert.Equal("01", dayBox.Text);
            }
        }

        [Fact]
        public void BindingSelectsTheFirstItemItemsClearItAndInitHoldsTheEventBack()
        {
            List<string> days;
            RoundComboBox.RoundComboBox box = DayBox(out days);
            int changed = 0;
            box.SelectedItemChanged += delegate { changed++; };

            ((ISupportInitialize)box).BeginInit();
            box.DataSource = days;
            box.SelectedIndex = 4;
            Assert.Equal(0, changed);
            ((ISupportInitialize)box).EndInit();
            Assert.Equal(1, changed);

            box.DataSource = days.Take(28).ToList();
            Assert.Equal(0, box.SelectedIndex);
            Assert.Equal(2, changed);
            Assert.Throws<ArgumentOutOfRangeException>(() => box.SelectedIndex = 28);

            box.Items = new string[] { "Static", "DHCP" };
            Assert.Equal(-1, box.SelectedIndex);
            box.SelectedIndex = 1;
            Assert.Equal("DHCP", box.Text);
            Assert.Equal(4, changed);
        }
    }
}
