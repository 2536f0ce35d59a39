using System.Drawing;
using System.Windows.Forms;
using EvreRex.Keyboard;
using Xunit;

namespace EvreRex.RoundTextBox.Tests
{
    public class KeyboardControlTests
    {
        /// <summary>
        /// Every layout file that frmDuration_v3, frmKeypad_55x45_v2 and the language pack name.
        /// </summary>
        [Fact]
        public void EveryShippedLayoutLoadsAndDrawsKeys()
        {
            string[] files = { "kbNumpad_75x75.bkd", "kbNumpadFull_75x75.bkd", "kbNumpadDecimal_75x75.bkd",
                "kbKeypad_55x45.bkd", "kbKeypad_55x45_uppercase.bkd", "kbKeypad_Commands.bkd",
                "kbKeypad_Commands_Backslash.bkd", "kbKeypad_Commands_German.bkd", "kbKeypad_Commands_Backslash_German.bkd" };
            KeyboardControl keyboard = new KeyboardControl();
            keyboard.Size = new Size(685, 315);
            using (Form form = UI.Host(keyboard))
            {
                form.BackColor = Color.Navy;
                foreach (string file in files)
                {
                    keyboard.BKDFile = file;
                    Bitmap keys = UI.Paint(keyboard);
                    Assert.Equal(Color.Navy.ToArgb(), keys.GetPixel(684, 314).ToArgb());
                    Assert.NotEqual(Color.Navy.ToArgb(), keys.GetPixel(30, 30).ToArgb());
                }
            }
        }

        [Fact]
        public void TappingTheNumpadTypesIntoTheFocusedBox()
        {
            // frmDuration_v3: the numpad has no DestinationControl; the focus moves between boxes.
            RoundTextBox hours = new RoundTextBox();
            hours.Bounds = new Rectangle(231, 76, 100, 50);
            RoundTextBox minutes = new RoundTextBox();
            minutes.Bounds = new Rectangle(347, 76, 100, 50);
            KeyboardControl numpad = new KeyboardControl();
            numpad.BKDFile = "kbNumpad_75x75.bkd";
            numpad.Bounds = new Rectangle(168, 143, 465, 315);
            using (UI.Host(hours, minutes, numpad))
            {
                string up = null;
                numpad.KeyUp += delegate { up = numpad.LastPressedKey; };

                Assert.True(hours.Focus());
                UI.Tap(numpad, 10, 170);   // 1
                UI.Tap(numpad, 90, 170);   // 2
                Assert.True(minutes.Focus());
                UI.Tap(numpad, 170, 10);   // 9
                UI.Tap(numpad, 10, 250);   // 0
                UI.Tap(numpad, 260, 10);   // Back
                Assert.Equal("Back", up);
                UI.Tap(numpad, 260, 90);   // Clear

                Assert.Equal("12", hours.Text);
                Assert.Equal("9", minutes.Text);
                Assert.Equal("PageUp", up);
            }
        }

        [Fact]
        public void TheKeypadTypesIntoItsDestinationWhoseKeyPressMayRefuseAKey()
        {
            // frmKeypad_55x45_v2: the letters go to RoundTextBox1, which refuses some signs.
            RoundTextBox box = new RoundTextBox();
            box.Bounds = new Rectangle(57, 49, 685, 50);
            box.KeyPress += delegate(object sender, KeyPressEventArgs e) { e.Handled = e.KeyChar == '#'; };
            KeyboardControl keypad = new KeyboardControl();
            keypad.BKDFile = "kbKeypad_55x45.bkd";
            keypad.DestinationControl = box;
            keypad.Bounds = new Rectangle(57, 112, 685, 200);
            using (UI.Host(box, keypad))
            {
                string pressed = "";
                keypad.KeyPress += delegate(object sender, KeyPressEventArgs e) { pressed += keypad.LastPressedKey + e.KeyChar; };

                UI.Tap(keypad, 5, 55);         // q
                UI.Tap(keypad, 11 * 57 + 5, 105); // #
                UI.Tap(keypad, 5, 5);          // 1

                Assert.Equal("q1", box.Text);
                Assert.Equal("qq##11", pressed);
            }
        }

        [Fact]
        public void ShiftIsAToggleAndEnterSendsItsCharacter()
        {
            RoundTextBox box = new RoundTextBox();
            box.Bounds = new Rectangle(57, 49, 685, 50);
            KeyboardControl commands = new KeyboardControl();
            commands.BKDFile = "kbKeypad_Commands.bkd";
            commands.Bounds = new Rectangle(57, 312, 685, 126);
            using (UI.Host(box, commands))
            {
                string events = "";
                commands.CheckBoxDown += delegate(object sender, KeyEventArgs e) { events += "down:" + e.KeyCode + " "; };
                commands.CheckBoxUp += delegate(object sender, KeyEventArgs e) { events += "up:" + e.KeyCode + " "; };
                commands.KeyPress += delegate(object sender, KeyPressEventArgs e) { events += commands.LastPressedKey + ":" + (int)e.KeyChar + " "; };
                char received = '\0';
                box.KeyPress += delegate(object sender, KeyPressEventArgs e) { received = e.KeyChar; };
                Assert.True(box.Focus());

                UI.Tap(commands, 5, 5);
                UI.Tap(commands, 5, 5);
                UI.Tap(commands, 530, 70);

                Assert.Equal("down:ShiftKey up:ShiftKey Enter:13 ", events);
                Assert.Equal('\r', received);
                Assert.Equal("", box.Text);
            }
        }
    }
}
