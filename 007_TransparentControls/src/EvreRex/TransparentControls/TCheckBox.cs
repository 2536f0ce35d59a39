using System;
using System.Drawing;
using EvreRex.Common.Drawing;
using EvreRex.Common.Layout;
using EvreRex.Common.TextRenderer;

namespace EvreRex.TransparentControls
{
    /// <summary>
    /// Check box drawn over its parent's background: a drawn box icon and the text. A press that
    /// ends inside the control toggles Checked.
    /// </summary>
    public class TCheckBox : TControlBase
    {
        /// <summary>
        /// Largest side of the drawn icon in pixels; smaller controls get a smaller icon.
        /// </summary>
        protected const int IconSize = 20;

        public TCheckBox() : base(Alignment.MiddleLeft)
        {
        }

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
            set { SetAndRedraw(ref imageAlignment, value); }
        }

        protected virtual bool ShouldSerializeImageAlignment()
        {
            return this.ImageAlignment != Alignment.MiddleLeft;
        }

        Point iconPosition = Point.Empty;
        /// <summary>
        /// Top-left corner of the icon inside the control. Point.Empty places the icon by
        /// ImageAlignment instead.
        /// </summary>
        public Point IconPosition
        {
            get { return iconPosition; }
            set { SetAndRedraw(ref iconPosition, value); }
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
                return Align(new Rectangle(0, 0, Width - 1, Height - 1), size, ImageAlignment);
            }
        }

        /// <summary>
        /// Draws the icon: a white box, with a tick in the text colour when checked.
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

        protected override void Draw(Graphics gxOff)
        {
            using (DrawingHelper dh = new DrawingHelper())
            {
                DrawIcon(gxOff, dh, IconBounds, TextColor);
            }
            TextWrapper.DrawText(gxOff, new Rectangle(0, 0, Width, Height), Text, Font, TextColor, TextAlignment);
        }

        /// <summary>
        /// A completed press toggles the box.
        /// </summary>
        protected override void OnPressed()
        {
            Checked = !Checked;
        }
    }
}
