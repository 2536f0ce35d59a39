using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using EvreRex.Common;
using EvreRex.Common.Drawing;
using EvreRex.Common.Layout;
using EvreRex.Common.TextRenderer;

namespace EvreRex.TransparentControls
{
    /// <summary>
    /// Push button drawn as a rounded gradient box with a border over its parent's background.
    /// It has one look each for normal, pressed, focused and disabled, and raises Click when a
    /// press ends inside the button.
    /// </summary>
    public class TVistaButton : DoubleBufferingControl
    {
        public TVistaButton()
        {
            SetStyle(ControlStyles.SupportsTransparentBackColor, true);
            // Click is raised from OnMouseUp, so the framework's own click would double it.
            SetStyle(ControlStyles.StandardClick, false);
            gradientBackground.SetDefaultValues(Color.FromArgb(97, 97, 97), Color.Empty, Color.Empty, Color.FromArgb(32, 32, 32));
            gradientBackgroundPressed.SetDefaultValues(Color.LightSteelBlue, Color.Empty, Color.Empty, Color.SteelBlue);
            gradientBackgroundFocused.SetDefaultValues(Color.FromArgb(97, 97, 97), Color.Empty, Color.Empty, Color.FromArgb(32, 32, 32));
            gradientBackground.PropertyChanged += gradient_PropertyChanged;
            gradientBackgroundPressed.PropertyChanged += gradient_PropertyChanged;
            gradientBackgroundFocused.PropertyChanged += gradient_PropertyChanged;
        }

        /// <summary>
        /// True from a left-button press on the button until the button is released.
        /// </summary>
        bool pressed;

        InkColor gradientBackground = new InkColor();
        /// <summary>
        /// Gradient of the button at rest (also used when disabled).
        /// </summary>
        public InkColor GradientBackground
        {
            get { return gradientBackground; }
        }

        InkColor gradientBackgroundPressed = new InkColor();
        /// <summary>
        /// Gradient while the button is pressed.
        /// </summary>
        public InkColor GradientBackgroundPressed
        {
            get { return gradientBackgroundPressed; }
        }

        InkColor gradientBackgroundFocused = new InkColor();
        /// <summary>
        /// Gradient while the button has the focus and is not pressed.
        /// </summary>
        public InkColor GradientBackgroundFocused
        {
            get { return gradientBackgroundFocused; }
        }

        Color borderColor = Color.Black;
        /// <summary>
        /// Border colour of the button at rest.
        /// </summary>
        public Color BorderColor
        {
            get { return borderColor; }
            set { borderColor = value; RedrawBackground(); }
        }

        Color borderColorPressed = Color.Black;
        /// <summary>
        /// Border colour while the button is pressed.
        /// </summary>
        public Color BorderColorPressed
        {
            get { return borderColorPressed; }
            set { borderColorPressed = value; RedrawBackground(); }
        }

        Color borderColorFocused = Color.Black;
        /// <summary>
        /// Border colour while the button has the focus and is not pressed.
        /// </summary>
        public Color BorderColorFocused
        {
            get { return borderColorFocused; }
            set { borderColorFocused = value; RedrawBackground(); }
        }

        Color borderColorDisabled = Color.Gray;
        /// <summary>
        /// Border colour while the button is disabled.
        /// </summary>
        public Color BorderColorDisabled
        {
            get { return borderColorDisabled; }
            set { borderColorDisabled = value; RedrawBackground(); }
        }

        int radius = 5;
        /// <summary>
        /// Corner radius of the button box.
        /// </summary>
        public int Radius
        {
            get { return radius; }
            set
            {
                if (radius != value)
                {
                    radius = value;
                    RedrawBackground();
                }
            }
        }

        protected virtual bool ShouldSerializeRadius()
        {
            return this.Radius != 5;
        }

        protected override void DrawBackGround(Graphics gxBack)
        {
            InkColor gradient = GradientBackground;
            Color border = BorderColor;
            if (!Enabled)
            {
                border = BorderColorDisabled;
            }
            else if (pressed)
            {
                gradient = GradientBackgroundPressed;
                border = BorderColorPressed;
            }
            else if (Focused)
            {
                gradient = GradientBackgroundFocused;
                border = BorderColorFocused;
            }
            using (DrawingHelper dh = new DrawingHelper())
            {
                // One pixel is taken off width and height so the right and bottom border stay
                // inside the control.
                dh.FillRoundedRect(gxBack, new Rectangle(0, 0, Width - 1, Height - 1), Radius, gradient, border, 1, GradientFillDirection.TopToBottom);
            }
        }

        protected override void Draw(Graphics gxOff)
        {
            TextWrapper.DrawText(gxOff, new Rectangle(0, 0, Width, Height), Text, Font,
                Enabled ? ForeColor : SystemColors.GrayText, Alignment.MiddleCenter);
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
        /// Click follows only a press that ends inside the button.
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
                OnClick(EventArgs.Empty);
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

        protected override void OnEnabledChanged(EventArgs e)
        {
            base.OnEnabledChanged(e);
            RedrawBackground();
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

        void gradient_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            RedrawBackground();
        }
    }
}
