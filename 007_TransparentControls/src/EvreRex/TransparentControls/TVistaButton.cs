using System.ComponentModel;
using System.Drawing;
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
    public class TVistaButton : TControlBase
    {
        public TVistaButton() : base(Alignment.MiddleCenter)
        {
            gradientBackground.SetDefaultValues(Color.FromArgb(97, 97, 97), Color.Empty, Color.Empty, Color.FromArgb(32, 32, 32));
            gradientBackgroundPressed.SetDefaultValues(Color.LightSteelBlue, Color.Empty, Color.Empty, Color.SteelBlue);
            gradientBackgroundFocused.SetDefaultValues(Color.FromArgb(97, 97, 97), Color.Empty, Color.Empty, Color.FromArgb(32, 32, 32));
            gradientBackground.PropertyChanged += gradient_PropertyChanged;
            gradientBackgroundPressed.PropertyChanged += gradient_PropertyChanged;
            gradientBackgroundFocused.PropertyChanged += gradient_PropertyChanged;
        }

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
            set { SetAndRedraw(ref borderColor, value); }
        }

        Color borderColorPressed = Color.Black;
        /// <summary>
        /// Border colour while the button is pressed.
        /// </summary>
        public Color BorderColorPressed
        {
            get { return borderColorPressed; }
            set { SetAndRedraw(ref borderColorPressed, value); }
        }

        Color borderColorFocused = Color.Black;
        /// <summary>
        /// Border colour while the button has the focus and is not pressed.
        /// </summary>
        public Color BorderColorFocused
        {
            get { return borderColorFocused; }
            set { SetAndRedraw(ref borderColorFocused, value); }
        }

        Color borderColorDisabled = Color.Gray;
        /// <summary>
        /// Border colour while the button is disabled.
        /// </summary>
        public Color BorderColorDisabled
        {
            get { return borderColorDisabled; }
            set { SetAndRedraw(ref borderColorDisabled, value); }
        }

        int radius = 5;
        /// <summary>
        /// Corner radius of the button box.
        /// </summary>
        public int Radius
        {
            get { return radius; }
            set { SetAndRedraw(ref radius, value); }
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
            else if (Pressed)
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
            TextWrapper.DrawText(gxOff, new Rectangle(0, 0, Width, Height), Text, Font, TextColor, TextAlignment);
        }

        void gradient_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            RedrawBackground();
        }
    }
}
