using System;
using System.Drawing;
using System.ComponentModel;
using EvreRex.Common.Drawing;

namespace EvreRex.TransparentControls.Primitives
{
    /// <summary>
    /// Rounded rectangle drawing primitive
    /// </summary>
    public class RoundedRectangle : PrimitiveBase {
        /// <summary>
        /// Horizontal is the default here and in ShouldSerializeGradientDirection and
        /// ResetGradientDirection; change all three together.
        /// </summary>
        GradientFillDirection gradientDirection = GradientFillDirection.Horizontal;

        #region public Properties
        /// <summary>
        /// Gets or sets gradient for the rounded rect background
        /// </summary>
        [Category("Appearance"), Description("Gets or sets gradient for the background")]
        public EvreRex.Common.Drawing.InkColor GradientBackground {
            get { return gradientBackground; }
            set {
                // Unhook the old gradient first so it no longer raises OnChanged on this primitive
                // after being replaced.
                if (gradientBackground != null)
                    gradientBackground.PropertyChanged -= OnPropertyChangedSendToControl;
                // Null is accepted; DrawContent then draws nothing, not even the border.
                gradientBackground = value;
                if (gradientBackground != null) {
                    // Every non-null gradient assigned here gets the same four default colors that
                    // the constructor passes for the initial instance.
                    gradientBackground.SetDefaultValues(
                        Color.FromArgb(177, 216, 233),
                        Color.FromArgb(57, 99, 175),
                        Color.FromArgb(0, 64, 128),
                        Color.FromArgb(57, 99, 175));
                    gradientBackground.PropertyChanged += OnPropertyChangedSendToControl;
                }
            }
        }

        /// <summary>
        /// Calls by VS Designer on decision should property be serialzied int design file
        /// </summary>
        /// <returns>True if serialize, false otherwise</returns>
        protected virtual bool ShouldSerializeGradientBackground() { return GradientBackground != null; }

        /// <summary>
        /// Gets or sets corner radius of rounded rectangle
        /// </summary>
        [Category("Appearance"), Description("Gets or sets corner radius of rounded rectangle")]
        public int CornerRadius {
            get { return radius; }
            set {
                // OnChanged is raised only when the value really changes, which avoids redundant
                // change notifications.
                if (radius != value) {
                    radius = value;
                    OnChanged(EventArgs.Empty);
                }
            }
        }

        /// <summary>
        /// Calls by VS Designer on decision should property be serialzied int design file
        /// </summary>
        /// <returns>True if serialize, false otherwise</returns>
        protected virtual bool ShouldSerializeCornerRadius() { return CornerRadius != 5; }

        /// <summary>
        /// Resets property
        /// </summary>
        protected virtual void ResetCornerRadius() { CornerRadius = 5; }

        /// <summary>
        /// Gets or sets border color
        /// </summary>
        [Category("Appearance"), Description("Gets or sets border color for the rounded rectangle")]
        public Color BorderColor {
            get { return borderColor; }
            set {
                // Only a color that differs from the current one raises OnChanged.
                if (!borderColor.Equals(value)) {
                    borderColor = value;
                    OnChanged(EventArgs.Empty);
                }
            }
        }

        /// <summary>
        /// Calls by VS Designer on decision should property be serialzied int design file
        /// </summary>
        /// <returns>True if serialize, false otherwise</returns>
        protected virtual bool ShouldSerializeBorderColor() { return !BorderColor.Equals(Color.FromArgb(28, 81, 157)); }

        /// <summary>
        /// Resets property
        /// </summary>
        protected virtual void ResetBorderColor() { BorderColor = Color.FromArgb(28, 81, 157); }

        /// <summary>
        /// Gets or sets border width
        /// </summary>
        [Category("Appearance"), Description("Gets or sets border width")]
        public int BorderWidth {
            get { return borderWidth; }
            set {
                if (borderWidth != value) {
                    borderWidth = value;
                    OnChanged(EventArgs.Empty);
                }
            }
        }

        /// <summary>
        /// Calls by VS Designer on decision should property be serialzied int design file
        /// </summary>
        /// <returns>True if serialize, false otherwise</returns>
        protected virtual bool ShouldSerializeBorderWidth() { return BorderWidth != 1; }

        /// <summary>
        /// Resets property
        /// </summary>
        protected virtual void ResetBorderWidth() { BorderWidth = 1; }

        /// <summary>
        /// Gets or sets fill direction
        /// </summary>
        [Category("Appearance"), Description("Gets or sets gradient fill direction")]
        public GradientFillDirection GradientDirection {
            get { return gradientDirection; }
            set {
                if (gradientDirection != value) {
                    gradientDirection = value;
                    OnChanged(EventArgs.Empty);
                }
            }
        }

        /// <summary>
        /// Calls by VS Designer on decision should property be serialzied int design file
        /// </summary>
        /// <returns>True if serialize, false otherwise</returns>
        protected virtual bool ShouldSerializeGradientDirection() { return GradientDirection != GradientFillDirection.Horizontal; }

        /// <summary>
        /// Resets property
        /// </summary>
        protected virtual void ResetGradientDirection() { GradientDirection = GradientFillDirection.Horizontal; }
        #endregion

        #region Constructors
        /// <summary>
        /// Ctor
        /// </summary>
        public RoundedRectangle() {
            // The field initializer runs before this body, so the default InkColor already exists.
            // It never passes through the property setter, so its defaults and change handler are
            // set up here.
            if (GradientBackground != null) {
                GradientBackground.SetDefaultValues(
                    Color.FromArgb(177, 216, 233),
                    Color.FromArgb(57, 99, 175),
                    Color.FromArgb(0, 64, 128),
                    Color.FromArgb(57, 99, 175));
                GradientBackground.PropertyChanged += OnPropertyChangedSendToControl;
            }
        }

        /// <summary>
        /// Any change inside the gradient is reported as a change of the whole primitive.
        /// </summary>
        private void OnPropertyChangedSendToControl(object sender, PropertyChangedEventArgs e) {
            OnChanged(EventArgs.Empty);
        }

        #endregion

        #region Private Variables
        InkColor gradientBackground = new InkColor();
        /// <summary>
        /// Keep 5 in step with ShouldSerializeCornerRadius and ResetCornerRadius.
        /// </summary>
        int radius = 5;
        /// <summary>
        /// Keep this color in step with ShouldSerializeBorderColor and ResetBorderColor.
        /// </summary>
        Color borderColor = Color.FromArgb(28, 81, 157);
        /// <summary>
        /// Keep 1 in step with ShouldSerializeBorderWidth and ResetBorderWidth.
        /// </summary>
        int borderWidth = 1;
        #endregion

        #region PrimitiveBase member
        /// <summary>
        /// Draws the content of primitive
        /// </summary>
        /// <param name="graphics"><see cref="Graphics"/> instance</param>
        /// <param name="color">Foreground <see cref="Color"/> instance</param>
        /// <param name="actualGfxBounds"><see cref="Rectangle"/> instance inside this primitive drawing will occur</param>
        protected override void DrawContent(Graphics graphics, Color color, Rectangle actualGfxBounds) {
            // The border is drawn by the same fill call, so a null gradient also suppresses the
            // border.
            if (GradientBackground != null) {
                // A helper is created for each draw and disposed right after it.
                using (EvreRex.Common.Drawing.DrawingHelper draw = new EvreRex.Common.Drawing.DrawingHelper()) {
                    draw.FillRoundedRect(
                        graphics,
                        actualGfxBounds,
                        CornerRadius,
                        GradientBackground,
                        BorderColor,
                        BorderWidth,
                        GradientDirection);
                }
            }
        }
        #endregion
    }
}
