using System;
using System.Drawing;
using System.Windows.Forms;
using EvreRex.Common;
using EvreRex.Common.Drawing;
using EvreRex.Common.Layout;
using EvreRex.Common.TextRenderer;

namespace EvreRex.TransparentControls
{
    /// <summary>
    /// Check box drawn over its parent's background: a drawn box icon and the text. A press that
    /// ends inside the control toggles Checked.
    /// </summary>
    public class TCheckBox : DoubleBufferingControl
    {
        /// <summary>
        /// Largest side of the drawn icon in pixels; smaller controls get a smaller icon.
        /// </summary>
        protected const int IconSize = 20;

        public TCheckBox()
        {
            SetStyle(ControlStyles.SupportsTransparentBackColor, true);
            // The press is handled in OnMouseUp, so the framework's own click would double it.
            SetStyle(ControlStyles.StandardClick, false);
        }

        bool pressed;

        /// <summary>
        /// Occurs when Checked changes, from a press or from code.
        /// </summary>
        public event EventHandler CheckStateChanged;

        protected virtual void OnCheckStateChanged(EventArgs e)
        {
            if (CheckStateChanged != null)
                CheckStateChanged(this, e);
        }

        bool isChecked;
        /// <summary>
        /// Whether the box is checked; a change raises CheckStateChanged.
        /// </summary>
        public virtual bool Checked
        {
            get { return isChecked; }
            set
            {
                if (isChecked != value)
                {
                    isChecked = value;
                    RedrawForeground();
                    OnCheckStateChanged(EventArgs.Empty);
                }
            }
        }

        Alignment imageAlignment = Alignment.MiddleLeft;
        /// <summary>
        /// Where the icon sits when IconPosition is not set.
        /// </summary>
        public Alignment ImageAlignment
        {
            get { return imageAlignment; }
            set
            {
                if (imageAlignment != value)
                {
                    imageAlignment = value;
                    RedrawForeground();
                }
            }
        }

        protected virtual bool ShouldSerializeImageAlignment()
        {
            return this.ImageAlignment != Alignment.MiddleLeft;
        }

        Alignment textAlignment = Alignment.MiddleLeft;
        /// <summary>
        /// Where the text sits; it is laid out over the whole control, icon included.
        /// </summary>
        public Alignment TextAlignment
        {
            get { return textAlignment; }
            set
            {
                if (textAlignment != value)
                {
                    textAlignment = value;
                    RedrawForeground();
                }
            }
        }

        protected virtual bool ShouldSerializeTextAlignment()
        {
            return this.TextAlignment != Alignment.MiddleLeft;
        }

        Point iconPosition = Point.Empty;
        /// <summary>
        /// Top-left corner of the icon inside the control. Point.Empty places the icon by
        /// ImageAlignment instead.
        /// </summary>
        public Point IconPosition
        {
            get { return iconPosition; }
            set
            {
                if (iconPosition != value)
                {
                    iconPosition = value;
                    RedrawForeground();
                }
            }
        }

        protected virtual bool ShouldSerializeIconPosition()
        {
            return !this.IconPosition.IsEmpty;
        }

        /// <summary>
        /// The rectangle the icon is drawn in.
        /// </summary>
        protected Rectangle IconBounds
        {
            get
            {
                int side = Math.Min(IconSize, Math.Min(Width, Height) - 1);
                Size size = new Size(side, side);
                if (!IconPosition.IsEmpty)
                    return new Rectangle(IconPosition, size);
                return ControlLayout.Align(new Rectangle(0, 0, Width - 1, Height - 1), size, ImageAlignment);
            }
        }

        /// <summary>
        /// Draws the icon: a white box, with a tick in ForeColor when checked.
        /// </summary>
        protected virtual void DrawIcon(Graphics g, DrawingHelper dh, Rectangle icon, Color color)
        {
            dh.FillRoundedRect(g, icon, 3, new InkColor(Color.White, Color.White, Color.White, Color.White), color, 1, GradientFillDirection.TopToBottom);
            if (Checked)
            {
                dh.DrawLines(g, new Point[] {
                    new Point(icon.Left + icon.Width / 5, icon.Top + icon.Height / 2),
                    new Point(icon.Left + icon.Width * 2 / 5, icon.Bottom - icon.Height / 5),
                    new Point(icon.Right - icon.Width / 5, icon.Top + icon.Height / 5) }, color, 2);
            }
        }

        protected override void DrawBackGround(Graphics gxBack)
        {
            if (BackColor.A == 0)
                return;
            using (SolidBrush brush = new SolidBrush(BackColor))
            {
                gxBack.FillRectangle(brush, 0, 0, Width, Height);
            }
        }

        protected override void Draw(Graphics gxOff)
        {
            Color color = Enabled ? ForeColor : SystemColors.GrayText;
            using (DrawingHelper dh = new DrawingHelper())
            {
                DrawIcon(gxOff, dh, IconBounds, color);
            }
            TextWrapper.DrawText(gxOff, new Rectangle(0, 0, Width, Height), Text, Font, color, TextAlignment);
        }

        /// <summary>
        /// What a completed press does: a check box toggles.
        /// </summary>
        protected virtual void OnPressed()
        {
            Checked = !Checked;
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            if (e.Button == MouseButtons.Left && Enabled)
                pressed = true;
            base.OnMouseDown(e);
        }

        /// <summary>
        /// A press counts only when it ends inside the control; then Click follows.
        /// </summary>
        protected override void OnMouseUp(MouseEventArgs e)
        {
            bool click = pressed && ClientRectangle.Contains(e.X, e.Y);
            pressed = false;
            base.OnMouseUp(e);
            if (click)
            {
                OnPressed();
                OnClick(EventArgs.Empty);
            }
        }

        protected override void OnTextChanged(EventArgs e)
        {
            base.OnTextChanged(e);
            RedrawForeground();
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

        protected override void OnEnabledChanged(EventArgs e)
        {
            base.OnEnabledChanged(e);
            RedrawForeground();
        }

        protected override void OnBackColorChanged(EventArgs e)
        {
            base.OnBackColorChanged(e);
            RedrawBackground();
        }
    }
}
