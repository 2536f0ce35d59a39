using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Windows.Forms;
using EvreRex.Common;
using EvreRex.Common.Drawing;

namespace EvreRex.Keyboard
{
    /// <summary>
    /// On-screen keyboard whose keys come from a layout file (BKDFile, see KeyboardKey for the
    /// format). It never takes the focus. A tapped key sets LastPressedKey, raises KeyDown,
    /// KeyPress and KeyUp, and is typed into DestinationControl, or, when none is set, into the
    /// RoundTextBox that has the focus on the form. A toggle key raises CheckBoxDown or
    /// CheckBoxUp instead.
    /// </summary>
    public class KeyboardControl : DoubleBufferingControl
    {
        private string bkdFile = "";
        private List<KeyboardKey> keys = new List<KeyboardKey>();
        private KeyboardKey pressedKey;
        private string lastPressedKey = "";
        private Control destinationControl;
        private Color selectionColor = Color.Orange;
        private int selectionWidth = 2;

        /// <summary>
        /// Occurs when a toggle key goes down.
        /// </summary>
        public event KeyEventHandler CheckBoxDown;

        /// <summary>
        /// Occurs when a toggle key comes up again.
        /// </summary>
        public event KeyEventHandler CheckBoxUp;

        public KeyboardControl()
        {
            ParentBgNeeded = true;
            SetStyle(ControlStyles.Selectable, false);
            Font = new Font(FontFamily.GenericSansSerif, 14, FontStyle.Regular);
        }

        /// <summary>
        /// Layout file; a name without a folder is looked up in the folder of this assembly,
        /// where the build lays the shipped layouts.
        /// </summary>
        public string BKDFile
        {
            get { return bkdFile; }
            set
            {
                string path = value;
                if (!Path.IsPathRooted(path))
                {
                    path = Path.Combine(LayoutFolder, path);
                }
                keys = KeyboardKey.Load(path);
                bkdFile = value;
                pressedKey = null;
                RedrawForeground();
            }
        }

        /// <summary>
        /// Folder of this assembly: its code base, since a test host may run a shadow copy.
        /// </summary>
        private static string LayoutFolder
        {
            get { return Path.GetDirectoryName(new Uri(typeof(KeyboardControl).Assembly.CodeBase).LocalPath); }
        }

        /// <summary>
        /// The control typed into; when null, the focused RoundTextBox of the form.
        /// </summary>
        public Control DestinationControl
        {
            get { return destinationControl; }
            set { destinationControl = value; }
        }

        /// <summary>
        /// The key of the last tap as the layout names it: the character, or the Keys name
        /// ("Enter", "Escape", "PageUp", ...).
        /// </summary>
        public string LastPressedKey
        {
            get { return lastPressedKey; }
        }

        /// <summary>
        /// Outline of the key held down; Color.Transparent draws none.
        /// </summary>
        public Color SelectionColor
        {
            get { return selectionColor; }
            set
            {
                selectionColor = value;
                RedrawForeground();
            }
        }

        /// <summary>
        /// Pen width of that outline; 0 draws none.
        /// </summary>
        public int SelectionWidth
        {
            get { return selectionWidth; }
            set
            {
                selectionWidth = value;
                RedrawForeground();
            }
        }

        private KeyboardKey KeyAt(Point point)
        {
            foreach (KeyboardKey key in keys)
            {
                if (key.Bounds.Contains(point))
                {
                    return key;
                }
            }
            return null;
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            pressedKey = KeyAt(e.Location);
            RedrawForeground();
        }

        /// <summary>
        /// A key counts when the tap that went down on it also ends on it.
        /// </summary>
        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            KeyboardKey key = pressedKey;
            pressedKey = null;
            RedrawForeground();
            if (key != null && key.Bounds.Contains(e.Location))
            {
                Press(key);
            }
        }

        private void Press(KeyboardKey key)
        {
            lastPressedKey = key.Value;
            KeyEventArgs args = new KeyEventArgs(key.KeyCode);
            if (key.Toggle)
            {
                key.Down = !key.Down;
                RedrawForeground();
                KeyEventHandler handler = key.Down ? CheckBoxDown : CheckBoxUp;
                if (handler != null)
                {
                    handler(this, args);
                }
                return;
            }
            OnKeyDown(args);
            EvreRex.RoundTextBox.RoundTextBox target = Target();
            if (target != null)
            {
                target.SendKey(key.KeyCode, key.KeyChar);
            }
            OnKeyPress(new KeyPressEventArgs(key.KeyChar));
            OnKeyUp(new KeyEventArgs(key.KeyCode));
        }

        private EvreRex.RoundTextBox.RoundTextBox Target()
        {
            if (destinationControl != null)
            {
                return destinationControl as EvreRex.RoundTextBox.RoundTextBox;
            }
            return FindForm() == null ? null : FocusedBox(FindForm());
        }

        /// <summary>
        /// The RoundTextBox below parent that has the focus, or null.
        /// </summary>
        private static EvreRex.RoundTextBox.RoundTextBox FocusedBox(Control parent)
        {
            foreach (Control child in parent.Controls)
            {
                EvreRex.RoundTextBox.RoundTextBox box = child as EvreRex.RoundTextBox.RoundTextBox;
                if (box == null || !box.Focused)
                {
                    box = FocusedBox(child);
                }
                if (box != null)
                {
                    return box;
                }
            }
            return null;
        }

        protected override void OnFontChanged(EventArgs e)
        {
            base.OnFontChanged(e);
            RedrawForeground();
        }

        protected override void DrawBackGround(Graphics gxBack)
        {
        }

        protected override void Draw(Graphics gxOff)
        {
            InkColor up = new InkColor(Color.White, Color.WhiteSmoke, Color.Gainsboro, Color.WhiteSmoke);
            InkColor down = new InkColor(Color.LightSteelBlue, Color.SteelBlue, Color.SteelBlue, Color.LightSteelBlue);
            using (DrawingHelper dh = new DrawingHelper())
            using (SolidBrush brush = new SolidBrush(ForeColor))
            using (StringFormat format = new StringFormat())
            {
                format.Alignment = StringAlignment.Center;
                format.LineAlignment = StringAlignment.Center;
                foreach (KeyboardKey key in keys)
                {
                    Rectangle r = new Rectangle(key.Bounds.X, key.Bounds.Y, key.Bounds.Width - 1, key.Bounds.Height - 1);
                    dh.FillRoundedRect(gxOff, r, 6, key.Down || key == pressedKey ? down : up, Color.Gray, 1, GradientFillDirection.TopToBottom);
                    gxOff.DrawString(key.Label, Font, brush, r, format);
                    if (key == pressedKey && selectionWidth > 0 && selectionColor.A != 0)
                    {
                        dh.DrawRoundedRect(gxOff, r, 6, selectionColor, selectionWidth);
                    }
                }
            }
        }
    }
}
