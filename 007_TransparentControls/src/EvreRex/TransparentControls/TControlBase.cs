using System;
using System.Drawing;
using System.Windows.Forms;
using EvreRex.Common;
using EvreRex.Common.Layout;

namespace EvreRex.TransparentControls
{
    /// <summary>
    /// Base of the transparent labels, buttons and check boxes: drawn over the parent's background
    /// (a transparent BackColor leaves it showing), redrawn when a drawing property changes, and
    /// raising Click when a press ends inside the control.
    /// </summary>
    public abstract class TControlBase : DoubleBufferingControl
    {
        readonly Alignment defaultTextAlignment;

        protected TControlBase(Alignment defaultTextAlignment)
        {
            SetStyle(ControlStyles.SupportsTransparentBackColor, true);
            // Click is raised from OnMouseUp, so the framework's own click would double it.
            SetStyle(ControlStyles.StandardClick, false);
            this.defaultTextAlignment = defaultTextAlignment;
            textAlignment = defaultTextAlignment;
        }

        bool pressed;
        /// <summary>
        /// True from a left-button press on the enabled control until the button is released.
        /// </summary>
        protected bool Pressed
        {
            get { return pressed; }
        }

        /// <summary>
        /// Stores a drawing property and redraws the control when the value really changes.
        /// </summary>
        protected void SetAndRedraw<T>(ref T field, T value)
        {
            if (!Equals(field, value))
            {
                field = value;
                RedrawBackground();
            }
        }

        Alignment textAlignment;
        /// <summary>
        /// Where the text sits in the control.
        /// </summary>
        public Alignment TextAlignment
        {
            get { return textAlignment; }
            set { SetAndRedraw(ref textAlignment, value); }
        }

        protected virtual bool ShouldSerializeTextAlignment()
        {
            return this.TextAlignment != defaultTextAlignment;
        }

        /// <summary>
        /// The colour text and marks are drawn in: ForeColor, or grey while disabled.
        /// </summary>
        protected Color TextColor
        {
            get { return Enabled ? ForeColor : SystemColors.GrayText; }
        }

        /// <summary>
        /// Left and top alignments keep offset 0, the others centre or right/bottom-align the
        /// item, e.g. bounds 100x40, item 20x20, MiddleRight gives (80,10,20,20).
        /// </summary>
        protected static Rectangle Align(Rectangle bounds, Size size, Alignment alignment)
        {
            int x = bounds.X, y = bounds.Y;
            switch (alignment)
            {
                case Alignment.TopCenter:
                case Alignment.MiddleCenter:
                case Alignment.BottomCenter:
                    x += (bounds.Width - size.Width) / 2;
                    break;
                case Alignment.TopRight:
                case Alignment.MiddleRight:
                case Alignment.BottomRight:
                    x += bounds.Width - size.Width;
                    break;
            }
            switch (alignment)
            {
                case Alignment.MiddleLeft:
                case Alignment.MiddleCenter:
                case Alignment.MiddleRight:
                    y += (bounds.Height - size.Height) / 2;
                    break;
                case Alignment.BottomLeft:
                case Alignment.BottomCenter:
                case Alignment.BottomRight:
                    y += bounds.Height - size.Height;
                    break;
            }
            return new Rectangle(x, y, size.Width, size.Height);
        }

        /// <summary>
        /// A transparent BackColor (the usual value) leaves the parent's background alone.
        /// </summary>
        protected override void DrawBackGround(Graphics gxBack)
        {
            if (BackColor.A == 0)
                return;
            using (SolidBrush brush = new SolidBrush(BackColor))
            {
                gxBack.FillRectangle(brush, 0, 0, Width, Height);
            }
        }

        /// <summary>
        /// What a completed press does before Click is raised; nothing by default.
        /// </summary>
        protected virtual void OnPressed()
        {
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            if (e.Button == MouseButtons.Left && Enabled)
            {
                pressed = true;
                RedrawBackground();
            }
            base.OnMouseDown(e);
        }

        /// <summary>
        /// A press counts only when it ends inside the control; then OnPressed and Click follow.
        /// </summary>
        protected override void OnMouseUp(MouseEventArgs e)
        {
            bool click = pressed && ClientRectangle.Contains(e.X, e.Y);
            if (pressed)
            {
                pressed = false;
                RedrawBackground();
            }
            base.OnMouseUp(e);
            if (click)
            {
                OnPressed();
                OnClick(EventArgs.Empty);
            }
        }

        protected override void OnGotFocus(EventArgs e)
        {
            base.OnGotFocus(e);
            RedrawBackground();
        }

        protected override void OnLostFocus(EventArgs e)
        {
            base.OnLostFocus(e);
            RedrawBackground();
        }

        protected override void OnTextChanged(EventArgs e)
        {
            base.OnTextChanged(e);
            RedrawBackground();
        }

        protected override void OnFontChanged(EventArgs e)
        {
            base.OnFontChanged(e);
            RedrawBackground();
        }

        protected override void OnForeColorChanged(EventArgs e)
        {
            base.OnForeColorChanged(e);
            RedrawBackground();
        }

        protected override void OnEnabledChanged(EventArgs e)
        {
            base.OnEnabledChanged(e);
            RedrawBackground();
        }

        protected override void OnBackColorChanged(EventArgs e)
        {
            base.OnBackColorChanged(e);
            RedrawBackground();
        }
    }
}
