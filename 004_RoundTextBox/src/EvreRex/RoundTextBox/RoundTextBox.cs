using System;
using System.Drawing;
using System.Windows.Forms;
using EvreRex.Common;
using EvreRex.Common.Drawing;
using EvreRex.Common.Layout;

namespace EvreRex.RoundTextBox
{
    /// <summary>
    /// Single-line text entry drawn as a rounded box. It edits its own text (caret, selection,
    /// backspace), shows ShadowText while empty and lets through only the characters its
    /// InputType allows. An on-screen KeyboardControl types into it through SendKey.
    /// </summary>
    public class RoundTextBox : DoubleBufferingControl
    {
        private string shadowText = "";
        private int maxLength = 32767;
        private char passwordChar;
        private TextAlignment textAlign = TextAlignment.Left;
        private InputType inputType = InputType.All;
        private Color backColorFocused = Color.Empty;
        private Color borderColor = Color.Gray;
        private Color borderColorFocused = Color.RoyalBlue;
        private Color selectionColor = Color.LightSteelBlue;
        private int radius = 10;
        private Margins margins = new Margins(6, 2, 6, 2);
        private int selectionStart;
        private int selectionLength;

        public RoundTextBox()
        {
            // The rounded corners show the parent, so its background is always drawn first.
            ParentBgNeeded = true;
            BackColor = Color.White;
        }

        /// <summary>
        /// Grey hint drawn while the box is empty.
        /// </summary>
        public string ShadowText
        {
            get { return shadowText; }
            set
            {
                shadowText = value ?? "";
                RedrawForeground();
            }
        }

        /// <summary>
        /// Longest text that typing may produce; text set in code is not cut.
        /// </summary>
        public int MaxLength
        {
            get { return maxLength; }
            set { maxLength = value; }
        }

        /// <summary>
        /// Character drawn in place of each typed one; '\0' shows the text itself.
        /// </summary>
        public char PasswordChar
        {
            get { return passwordChar; }
            set
            {
                passwordChar = value;
                RedrawForeground();
            }
        }

        /// <summary>
        /// Horizontal place of the text; it is always centred vertically.
        /// </summary>
        public TextAlignment TextAlign
        {
            get { return textAlign; }
            set
            {
                textAlign = value;
                RedrawForeground();
            }
        }

        /// <summary>
        /// Which typed characters are accepted.
        /// </summary>
        public InputType InputType
        {
            get { return inputType; }
            set { inputType = value; }
        }

        /// <summary>
        /// Fill while the box has the focus; Color.Empty keeps BackColor.
        /// </summary>
        public Color BackColorFocused
        {
            get { return backColorFocused; }
            set
            {
                backColorFocused = value;
                RedrawBackground();
            }
        }

        /// <summary>
        /// Outline while the box has no focus.
        /// </summary>
        public Color BorderColor
        {
            get { return borderColor; }
            set
            {
                borderColor = value;
                RedrawBackground();
            }
        }

        /// <summary>
        /// Outline while the box has the focus.
        /// </summary>
        public Color BorderColorFocused
        {
            get { return borderColorFocused; }
            set
            {
                borderColorFocused = value;
                RedrawBackground();
            }
        }

        /// <summary>
        /// Fill behind selected text.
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
        /// Corner radius of the box; 0 draws square corners.
        /// </summary>
        public int Radius
        {
            get { return radius; }
            set
            {
                radius = value;
                RedrawBackground();
            }
        }

        /// <summary>
        /// Space between the outline and the text.
        /// </summary>
        public Margins Margins
        {
            get { return margins; }
            set
            {
                margins = value ?? new Margins();
                RedrawForeground();
            }
        }

        /// <summary>
        /// Setting the text puts the caret after it.
        /// </summary>
        public override string Text
        {
            get { return base.Text; }
            set { SetText(value ?? "", (value ?? "").Length); }
        }

        /// <summary>
        /// Selects the whole text, so the next typed character replaces it.
        /// </summary>
        public void SelectAll()
        {
            selectionStart = 0;
            selectionLength = Text.Length;
            RedrawForeground();
        }

        /// <summary>
        /// Delivers one key as a hardware keyboard would: KeyDown, then KeyPress when the key
        /// carries a character ('\0' for none), then KeyUp. Handlers may refuse the key by
        /// setting Handled.
        /// </summary>
        internal void SendKey(Keys keyCode, char keyChar)
        {
            KeyEventArgs down = new KeyEventArgs(keyCode);
            OnKeyDown(down);
            if (keyChar != '\0' && !down.SuppressKeyPress)
            {
                OnKeyPress(new KeyPressEventArgs(keyChar));
            }
            OnKeyUp(new KeyEventArgs(keyCode));
        }

        private void SetText(string value, int caret)
        {
            // The caret is placed before the text is stored, so a TextChanged handler that sets
            // the text again leaves its own caret.
            selectionStart = Math.Min(caret, value.Length);
            selectionLength = 0;
            base.Text = value;
            RedrawForeground();
        }

        private int SelStart
        {
            get { return Math.Min(selectionStart, Text.Length); }
        }

        private int SelLength
        {
            get { return Math.Min(selectionLength, Text.Length - SelStart); }
        }

        /// <summary>
        /// Whether ch may stand at position index of the text as it will be.
        /// </summary>
        private bool Accepts(char ch, int index, string rest)
        {
            bool digit = ch >= '0' && ch <= '9';
            switch (inputType)
            {
                case InputType.NumericOnly:
                case InputType.PositiveWholeNumbers:
                    return digit;
                case InputType.WholeNumbers:
                case InputType.NegativeWholeNumbers:
                    return digit || (ch == '-' && index == 0 && rest.IndexOf('-') < 0);
                case InputType.DecimalOnly:
                    return digit || (ch == '.' && rest.IndexOf('.') < 0);
                default:
                    return true;
            }
        }

        private void Insert(char ch)
        {
            string rest = Text.Remove(SelStart, SelLength);
            if (rest.Length + 1 > maxLength || !Accepts(ch, SelStart, rest))
            {
                return;
            }
            int at = SelStart;
            SetText(rest.Insert(at, ch.ToString()), at + 1);
        }

        private void Delete(bool before)
        {
            int at = SelStart;
            int count = SelLength;
            if (count == 0)
            {
                if (before && at > 0)
                {
                    at--;
                    count = 1;
                }
                else if (!before && at < Text.Length)
                {
                    count = 1;
                }
            }
            if (count > 0)
            {
                SetText(Text.Remove(at, count), at);
            }
        }

        private void MoveCaret(int position)
        {
            selectionStart = Math.Max(0, Math.Min(position, Text.Length));
            selectionLength = 0;
            RedrawForeground();
        }

        protected override void OnKeyPress(KeyPressEventArgs e)
        {
            base.OnKeyPress(e);
            if (e.Handled)
            {
                return;
            }
            if (e.KeyChar == '\b')
            {
                Delete(true);
            }
            else if (!char.IsControl(e.KeyChar))
            {
                Insert(e.KeyChar);
            }
            e.Handled = true;
        }

        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e);
            if (e.Handled)
            {
                return;
            }
            switch (e.KeyCode)
            {
                case Keys.Left:
                    MoveCaret(SelLength > 0 ? SelStart : SelStart - 1);
                    break;
                case Keys.Right:
                    MoveCaret(SelLength > 0 ? SelStart + SelLength : SelStart + 1);
                    break;
                case Keys.Home:
                    MoveCaret(0);
                    break;
                case Keys.End:
                    MoveCaret(Text.Length);
                    break;
                case Keys.Delete:
                    Delete(false);
                    break;
                default:
                    return;
            }
            e.Handled = true;
        }

        protected override bool IsInputKey(Keys keyData)
        {
            switch (keyData & Keys.KeyCode)
            {
                case Keys.Left:
                case Keys.Right:
                case Keys.Home:
                case Keys.End:
                case Keys.Delete:
                    return true;
            }
            return base.IsInputKey(keyData);
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            Focus();
            MoveCaret(IndexAt(e.X));
            base.OnMouseDown(e);
        }

        protected override void OnGotFocus(EventArgs e)
        {
            RedrawBackground();
            base.OnGotFocus(e);
        }

        protected override void OnLostFocus(EventArgs e)
        {
            RedrawBackground();
            base.OnLostFocus(e);
        }

        protected override void OnFontChanged(EventArgs e)
        {
            base.OnFontChanged(e);
            RedrawForeground();
        }

        protected override void OnForeColorChanged(EventArgs e)
        {
            base.OnForeColorChanged(e);
            RedrawForeground();
        }

        protected override void OnBackColorChanged(EventArgs e)
        {
            base.OnBackColorChanged(e);
            RedrawBackground();
        }

        private string DisplayText
        {
            get { return passwordChar == '\0' ? Text : new string(passwordChar, Text.Length); }
        }

        private Rectangle TextArea
        {
            get
            {
                return new Rectangle(margins.Left + radius / 2, margins.Top,
                    Math.Max(1, Width - margins.Left - margins.Right - radius), Math.Max(1, Height - margins.Top - margins.Bottom));
            }
        }

        private static StringFormat CreateFormat()
        {
            StringFormat format = (StringFormat)StringFormat.GenericTypographic.Clone();
            format.FormatFlags |= StringFormatFlags.MeasureTrailingSpaces | StringFormatFlags.NoWrap;
            return format;
        }

        private static float Measure(Graphics g, string s, Font font, StringFormat format)
        {
            return s.Length == 0 ? 0 : g.MeasureString(s, font, PointF.Empty, format).Width;
        }

        /// <summary>
        /// Left edge of the text, shifted left when the text is wider than the box so that the
        /// caret stays in sight.
        /// </summary>
        private float TextOrigin(Graphics g, string shown, StringFormat format)
        {
            Rectangle area = TextArea;
            float width = Measure(g, shown, Font, format);
            if (width > area.Width)
            {
                float caret = Measure(g, shown.Substring(0, SelStart + SelLength), Font, format);
                return area.X - Math.Max(0, caret - area.Width + 2);
            }
            switch (textAlign)
            {
                case TextAlignment.Center:
                    return area.X + (area.Width - width) / 2;
                case TextAlignment.Right:
                    return area.Right - width;
                default:
                    return area.X;
            }
        }

        private int IndexAt(int x)
        {
            string shown = DisplayText;
            using (Graphics g = CreateGraphics())
            using (StringFormat format = CreateFormat())
            {
                float origin = TextOrigin(g, shown, format);
                for (int i = 0; i < shown.Length; i++)
                {
                    float left = Measure(g, shown.Substring(0, i), Font, format);
                    float right = Measure(g, shown.Substring(0, i + 1), Font, format);
                    if (x < origin + (left + right) / 2)
                    {
                        return i;
                    }
                }
            }
            return shown.Length;
        }

        protected override void DrawBackGround(Graphics gxBack)
        {
            Color fill = Focused && !backColorFocused.IsEmpty ? backColorFocused : BackColor;
            using (DrawingHelper dh = new DrawingHelper())
            {
                dh.FillRoundedRect(gxBack, new Rectangle(0, 0, Width - 1, Height - 1), radius,
                    new InkColor(fill, fill, fill, fill), Focused ? borderColorFocused : borderColor, 1, GradientFillDirection.TopToBottom);
            }
        }

        protected override void Draw(Graphics gxOff)
        {
            Rectangle area = TextArea;
            string shown = DisplayText.Length == 0 ? shadowText : DisplayText;
            using (StringFormat format = CreateFormat())
            {
                float x = TextOrigin(gxOff, shown, format);
                float y = area.Y + (area.Height - Font.GetHeight(gxOff)) / 2;
                Region clip = gxOff.Clip;
                gxOff.SetClip(area);
                if (Text.Length == 0)
                {
                    using (SolidBrush hint = new SolidBrush(SystemColors.GrayText))
                    {
                        gxOff.DrawString(shown, Font, hint, x, y, format);
                    }
                    shown = "";
                    x = TextOrigin(gxOff, shown, format);
                }
                else
                {
                    if (SelLength > 0)
                    {
                        float from = Measure(gxOff, shown.Substring(0, SelStart), Font, format);
                        float to = Measure(gxOff, shown.Substring(0, SelStart + SelLength), Font, format);
                        using (SolidBrush selection = new SolidBrush(selectionColor))
                        {
                            gxOff.FillRectangle(selection, x + from, y, to - from, Font.GetHeight(gxOff));
                        }
                    }
                    using (SolidBrush brush = new SolidBrush(Enabled ? ForeColor : SystemColors.GrayText))
                    {
                        gxOff.DrawString(shown, Font, brush, x, y, format);
                    }
                }
                if (Focused && SelLength == 0)
                {
                    float caret = x + Measure(gxOff, shown.Substring(0, Math.Min(SelStart, shown.Length)), Font, format);
                    using (Pen pen = new Pen(ForeColor))
                    {
                        gxOff.DrawLine(pen, caret, y, caret, y + Font.GetHeight(gxOff));
                    }
                }
                gxOff.Clip = clip;
            }
        }
    }
}
