using System;
using System.Drawing;
using System.Windows.Forms;
using EvreRex.Common;
using EvreRex.Common.Drawing;

namespace EvreRex.RoundTextBoxMultiline
{
    /// <summary>
    /// Multi-line text in a rounded frame: a borderless, word-wrapping edit box with a vertical
    /// scroll bar sits inside the frame, which is drawn with OpacityPercent over the parent.
    /// </summary>
    public class RoundTextBoxMultiline : DoubleBufferingControl
    {
        private readonly TextBox textBox = new TextBox();
        private int radius = 10;
        private Color borderColor = Color.Gray;

        public RoundTextBoxMultiline()
        {
            ParentBgNeeded = true;
            textBox.Multiline = true;
            textBox.WordWrap = true;
            textBox.ScrollBars = ScrollBars.Vertical;
            textBox.BorderStyle = BorderStyle.None;
            textBox.TextChanged += delegate(object sender, EventArgs e) { OnTextChanged(e); };
            Controls.Add(textBox);
            PlaceTextBox();
        }

        /// <summary>
        /// Corner radius of the frame; the edit box is kept inside the corners.
        /// </summary>
        public int Radius
        {
            get { return radius; }
            set
            {
                radius = value;
                PlaceTextBox();
                RedrawForeground();
            }
        }

        /// <summary>
        /// The lines shown, joined by line breaks.
        /// </summary>
        public override string Text
        {
            get { return textBox.Text; }
            set { textBox.Text = value; }
        }

        private void PlaceTextBox()
        {
            int inset = Math.Max(3, radius / 2);
            textBox.SetBounds(inset, inset, Math.Max(1, Width - 2 * inset), Math.Max(1, Height - 2 * inset));
        }

        protected override void OnResize(EventArgs e)
        {
            base.OnResize(e);
            PlaceTextBox();
        }

        protected override void OnGotFocus(EventArgs e)
        {
            base.OnGotFocus(e);
            textBox.Focus();
        }

        protected override void DrawBackGround(Graphics gxBack)
        {
        }

        /// <summary>
        /// The frame takes the edit box's colour, so box and frame read as one.
        /// </summary>
        protected override void Draw(Graphics gxOff)
        {
            Color fill = textBox.BackColor;
            using (DrawingHelper dh = new DrawingHelper())
            {
                dh.FillRoundedRect(gxOff, new Rectangle(0, 0, Width - 1, Height - 1), radius,
                    new InkColor(fill, fill, fill, fill), borderColor, 1, GradientFillDirection.TopToBottom);
            }
        }
    }
}
