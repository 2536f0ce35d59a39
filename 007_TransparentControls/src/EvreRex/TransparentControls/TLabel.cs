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
    /// Label drawn over its parent's background: an optional rounded BackColor box, and the text
    /// aligned and wrapped inside the margins.
    /// </summary>
    public class TLabel : DoubleBufferingControl
    {
        public TLabel()
        {
            SetStyle(ControlStyles.SupportsTransparentBackColor, true);
        }

        Alignment textAlignment = Alignment.TopLeft;
        /// <summary>
        /// Where the text block sits inside the margins.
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
            return this.TextAlignment != Alignment.TopLeft;
        }

        TextWrappingModes wrapperMode = TextWrappingModes.Auto;
        /// <summary>
        /// How lines longer than the space inside the margins are handled.
        /// </summary>
        public TextWrappingModes WrapperMode
        {
            get { return wrapperMode; }
            set
            {
                if (wrapperMode != value)
                {
                    wrapperMode = value;
                    RedrawForeground();
                }
            }
        }

        protected virtual bool ShouldSerializeWrapperMode()
        {
            return this.WrapperMode != TextWrappingModes.Auto;
        }

        int marginTopBottom = 5;
        /// <summary>
        /// Space in pixels kept free above and below the text.
        /// </summary>
        public int MarginTopBottom
        {
            get { return marginTopBottom; }
            set
            {
                if (marginTopBottom != value)
                {
                    marginTopBottom = value;
                    RedrawForeground();
                }
            }
        }

        protected virtual bool ShouldSerializeMarginTopBottom()
        {
            return this.MarginTopBottom != 5;
        }

        int marginLeftRight = 5;
        /// <summary>
        /// Space in pixels kept free left and right of the text.
        /// </summary>
        public int MarginLeftRight
        {
            get { return marginLeftRight; }
            set
            {
                if (marginLeftRight != value)
                {
                    marginLeftRight = value;
                    RedrawForeground();
                }
            }
        }

        protected virtual bool ShouldSerializeMarginLeftRight()
        {
            return this.MarginLeftRight != 5;
        }

        int backgroundRadius = 0;
        /// <summary>
        /// Corner radius of the BackColor box; 0 gives square corners.
        /// </summary>
        public int BackgroundRadius
        {
            get { return backgroundRadius; }
            set
            {
                if (backgroundRadius != value)
                {
                    backgroundRadius = value;
                    RedrawBackground();
                }
            }
        }

        /// <summary>
        /// A transparent BackColor (the usual value) leaves the parent's background alone.
        /// </summary>
        protected override void DrawBackGround(Graphics gxBack)
        {
            if (BackColor.A == 0)
                return;
            if (BackgroundRadius <= 0)
            {
                using (SolidBrush brush = new SolidBrush(BackColor))
                {
                    gxBack.FillRectangle(brush, 0, 0, Width, Height);
                }
                return;
            }
            using (DrawingHelper dh = new DrawingHelper())
            {
                dh.FillRoundedRect(gxBack, new Rectangle(0, 0, Width - 1, Height - 1), BackgroundRadius,
                    new InkColor(BackColor, BackColor, BackColor, BackColor), BackColor, 1, GradientFillDirection.TopToBottom);
            }
        }

        protected override void Draw(Graphics gxOff)
        {
            TextWrapper.DrawText(gxOff, new Rectangle(0, 0, Width, Height), Text, Font,
                Enabled ? ForeColor : SystemColors.GrayText, TextAlignment, WrapperMode,
                new Margins(MarginLeftRight, MarginTopBottom, MarginLeftRight, MarginTopBottom));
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
