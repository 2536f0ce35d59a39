using System.Drawing;
using EvreRex.Common.Drawing;
using EvreRex.Common.Layout;
using EvreRex.Common.TextRenderer;

namespace EvreRex.TransparentControls
{
    /// <summary>
    /// Label drawn over its parent's background: an optional rounded BackColor box, and the text
    /// aligned and wrapped inside the margins.
    /// </summary>
    public class TLabel : TControlBase
    {
        public TLabel() : base(Alignment.TopLeft)
        {
        }

        TextWrappingModes wrapperMode = TextWrappingModes.Auto;
        /// <summary>
        /// How lines longer than the space inside the margins are handled.
        /// </summary>
        public TextWrappingModes WrapperMode
        {
            get { return wrapperMode; }
            set { SetAndRedraw(ref wrapperMode, value); }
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
            set { SetAndRedraw(ref marginTopBottom, value); }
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
            set { SetAndRedraw(ref marginLeftRight, value); }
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
            set { SetAndRedraw(ref backgroundRadius, value); }
        }

        protected override void DrawBackGround(Graphics gxBack)
        {
            if (BackColor.A == 0 || BackgroundRadius <= 0)
            {
                base.DrawBackGround(gxBack);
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
            TextWrapper.DrawText(gxOff, new Rectangle(0, 0, Width, Height), Text, Font, TextColor, TextAlignment, WrapperMode,
                new Margins(MarginLeftRight, MarginTopBottom, MarginLeftRight, MarginTopBottom));
        }
    }
}
