/*
 * A panel control that paints a layered background through the double-buffering base class. The
 * layers are an optional rounded gradient fill with a border, then an optional PNG image placed by
 * alignment or stretched, then a collection of drawing primitives. Every appearance setter, and
 * any PropertyChanged raised by the gradient colors or the primitives, ends in RedrawBackground.
 * The first paint records the size as a baseline, and later resizes pass the size change to the
 * primitives; designer scaling passes its factor to them too. The ShouldSerialize and Reset pairs
 * tell the designer each property's default.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using EvreRex.Common;
using HardwareParameters = EvreRex.Common.HardwareParameters;
using EvreRex.Common.Drawing;
using EvreRex.Common.Layout;
using EvreRex.TransparentControls.Primitives;

namespace EvreRex.TransparentControls
{
    public class TransparentPanel : DoubleBufferingControl
    {
        public TransparentPanel()
        {
            // Hands the control's AutoScaleDimensions to the shared scale helper, whose
            // ScaleDimensions later drive scaledSize.
            HardwareParameters.ScaleFactor.DetectResolutionSize(AutoScaleDimensions);
            // The 85 percent default must match ShouldSerializeBackgroundOpacityPercent and
            // ResetBackgroundOpacityPercent below.
            BackgroundOpacityPercent = 85;
            // Both fields are initialized at declaration, and field initializers run before the
            // constructor body, so these checks always pass and the handlers are always attached.
            if (GradientBackground != null)
            {
                this.GradientBackground.SetDefaultValues(System.Drawing.Color.LightSteelBlue, System.Drawing.Color.AliceBlue, System.Drawing.Color.AliceBlue, System.Drawing.Color.LightSteelBlue);
                GradientBackground.PropertyChanged += gradientBackground_PropertyChanged;
            }
            if (Primitives != null)
            {
                // Any change inside the primitive collection repaints the background, since the
                // primitives are drawn there.
                this.Primitives.PropertyChanged += delegate
                                              {
                                                  RedrawBackground();
                                              };
            }
        }

        /// <summary>
        /// Stays true until the first paint; it makes OnPaint run OnLoad once and keeps OnResize
        /// from resizing primitives before a baseline size exists.
        /// </summary>
        bool isFirstDraw = true;

        PrimitiveBaseCollection primitives = new PrimitiveBaseCollection();
        public PrimitiveBaseCollection Primitives
        {
            get { return primitives; }
        }


        InkColor gradientBackground = new InkColor();
        public InkColor GradientBackground
        {
            get { return gradientBackground; }
        }

        /// <summary>
        /// The designer calls ShouldSerializeX to decide whether to write property X, and ResetX to
        /// restore its default. Here the field is set at declaration and never replaced, so this
        /// always returns true.
        /// </summary>
        protected virtual bool ShouldSerializeGradientBackground()
        {
            return !(this.GradientBackground == null);
        }

        GradientFillDirection gradientDirection = GradientFillDirection.None;
        public GradientFillDirection GradientDirection
        {
            get { return gradientDirection; }
            set
            {
                // Setters in this class redraw only when the value actually changes, so assigning
                // the same value triggers no repaint.
                if (this.gradientDirection != value)
                {
                    this.gradientDirection = value;
                    RedrawBackground();
                }
            }
        }

        protected virtual bool ShouldSerializeGradientDirection()
        {
            return this.GradientDirection != GradientFillDirection.None;
        }

        protected virtual void ResetGradientDirection()
        {
            this.GradientDirection = GradientFillDirection.None;
        }

        int radius = 0;
        public int Radius
        {
            get { return radius; }
            set
            {
                if (this.radius != value)
                {
                    this.radius = value;
                    RedrawBackground();
                }
            }
        }

        protected virtual bool ShouldSerializeRadius()
        {
            return this.Radius != 0;
        }

        protected virtual void ResetRadius()
        {
            this.Radius = 0;
        }

        int borderWidth = 0;
        public int BorderWidth
        {
            get { return borderWidth; }
            set
            {
                if (this.borderWidth != value)
                {
                    this.borderWidth = value;
                    RedrawBackground();
                }
            }
        }

        protected virtual bool ShouldSerializeBorderWidth()
        {
            return this.BorderWidth != 0;
        }

        protected virtual void ResetBorderWidth()
        {
            this.BorderWidth = 0;
        }

        Color borderColor = Color.Transparent;
        public Color BorderColor
        {
            get { return borderColor; }
            set
            {
                if (!this.borderColor.Equals(value))
                {
                    this.borderColor = value;
                    RedrawBackground();
                }
            }
        }

        protected virtual bool ShouldSerializeBorderColor()
        {
            return this.BorderColor != Color.Transparent;
        }

        protected virtual void ResetBorderColor()
        {
            this.BorderColor = Color.Transparent;
        }

        /// <summary>
        /// Shared by BackgroundImageFile and BackgroundImageResx: whichever was set last owns the
        /// one image, and null means no image is drawn.
        /// </summary>
        PngImage backgroundImage;
        public string BackgroundImageFile
        {
            get
            {
                if (backgroundImage != null)
                {
                    return backgroundImage.ImageFromFile;
                }
                return string.Empty;
            }
            set
            {
                // The previous image is disposed first; a null or empty value leaves no image at
                // all, and the background is redrawn either way.
                if (backgroundImage != null)
                {
                    backgroundImage.Dispose();
                    backgroundImage = null;
                }
                if (!string.IsNullOrEmpty(value))
                {
                    backgroundImage = new PngImage();
                    backgroundImage.ImageFromFile = value;
                }
                RedrawBackground();
            }
        }

        protected virtual bool ShouldSerializeBackgroundImageFile()
        {
            return !string.IsNullOrEmpty(this.BackgroundImageFile);
        }

        protected virtual void ResetBackgroundImageFile()
        {
            this.BackgroundImageFile = string.Empty;
        }

        public string BackgroundImageResx
        {
            get
            {
                if (backgroundImage != null)
                {
                    return backgroundImage.ImageFromResx;
                }
                return string.Empty;
            }
            set
            {
                if (backgroundImage != null)
                {
                    backgroundImage.Dispose();
                    backgroundImage = null;
                }
                if (!string.IsNullOrEmpty(value))
                {
                    backgroundImage = new PngImage();
                    // GetCallingAssembly resolves to the assembly whose code called this setter,
                    // so the resource is looked up there rather than in this library.
                    backgroundImage.SetImageFromResx(System.Reflection.Assembly.GetCallingAssembly(), value);
                }
                RedrawBackground();
            }
        }

        protected virtual bool ShouldSerializeBackgroundImageResx()
        {
            return !string.IsNullOrEmpty(this.BackgroundImageResx);
        }

        protected virtual void ResetBackgroundImageResx()
        {
            this.BackgroundImageResx = string.Empty;
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            // OnLoad runs exactly once, on the first paint, and its result becomes the resize
            // baseline.
            if (isFirstDraw)
            {
                OnLoad();
                isFirstDraw = false;
            }
            base.OnPaint(e);
        }

        protected virtual void OnLoad()
        {
            // Records the current size as the baseline for OnResize; an override that skips the
            // base call leaves the baseline empty, and then primitives are never resized.
            scaledSize = Size;
        }

        protected override void ScaleControl(System.Drawing.SizeF factor, BoundsSpecified specified)
        {
            base.ScaleControl(factor, specified);
            // Primitives are scaled by the same factor the base class just applied to the control.
            this.Primitives.ScaleItems(factor);
        }

        /// <summary>
        /// Draws nothing in the foreground; the gradient, image and primitives all go through
        /// DrawBackGround.
        /// </summary>
        protected override void Draw(Graphics gxOff)
        {
        }
        bool stretchBgImage;
        public bool StretchBackgroundImage
        {
            get { return stretchBgImage; }
            set
            {
                if (stretchBgImage != value)
                {
                    stretchBgImage = value;
                    RedrawBackground();
                }
            }
        }

        protected virtual bool ShouldSerializeStretchBackgroundImage()
        {
            return this.StretchBackgroundImage;
        }

        protected virtual void ResetStretchBackgroundImage()
        {
            this.StretchBackgroundImage = false;
        }

        Alignment bgImageAlignment = Alignment.MiddleCenter;
        public Alignment BackgroundImageAlignment
        {
            get { return bgImageAlignment; }
            set
            {
                if (bgImageAlignment != value)
                {
                    bgImageAlignment = value;
                    RedrawBackground();
                }
            }
        }

        protected virtual bool ShouldSerializeBackgroundImageAlignment()
        {
            return this.BackgroundImageAlignment != Alignment.MiddleCenter;
        }

        protected virtual void ResetBackgroundImageAlignment()
        {
            this.BackgroundImageAlignment = Alignment.MiddleCenter;
        }
        /// <summary>
        /// Returns the rectangle bounding the image, can stretch it if necessary
        /// </summary>
        private Rectangle GetAlignedRectangle(Alignment alignment, bool stretch, int imageWidth, int imageHeight)
        {
            // Stretching ignores the image size and alignment and covers the whole control.
            if (stretch)
                return new Rectangle(0, 0, Width, Height);
            else
            {
                // Left and top alignments keep a zero offset, and each switch below sets only one
                // axis for its own group. For a 200-pixel-wide panel and a 50-pixel image,
                // MiddleCenter gives x = 75 and any Right alignment gives x = 150. Offsets go
                // negative when the image is larger than the panel.
                int xOffset = 0, yOffset = 0;

                switch (alignment)
                {
                    case Alignment.TopCenter:
                    case Alignment.MiddleCenter:
                    case Alignment.BottomCenter:
                        xOffset = (this.Width - imageWidth) / 2;
                        break;
                }
                switch (alignment)
                {
                    case Alignment.BottomRight:
                    case Alignment.MiddleRight:
                    case Alignment.TopRight:
                        xOffset = Width - imageWidth;
                        break;
                }
                switch (alignment)
                {
                    case Alignment.MiddleLeft:
                    case Alignment.MiddleCenter:
                    case Alignment.MiddleRight:
                        yOffset = (this.Height - imageHeight) / 2;
                        break;
                }
                switch (alignment)
                {
                    case Alignment.BottomLeft:
                    case Alignment.BottomCenter:
                    case Alignment.BottomRight:
                        yOffset = Height - imageHeight;
                        break;
                }
                return new Rectangle(xOffset, yOffset, imageWidth, imageHeight);
            }
        }

        protected override void DrawBackGround(Graphics gxBack)
        {
            if (this.GradientBackground != null)
            {
                // The fill is skipped only when all four gradient colors are transparent.
                if (this.GradientBackground.Color1 != Color.Transparent
                    || this.GradientBackground.Color2 != Color.Transparent
                    || this.GradientBackground.Color3 != Color.Transparent
                    || this.GradientBackground.Color4 != Color.Transparent
                    )
                {
                    using (DrawingHelper dh = new DrawingHelper())
                    {
                        // The rectangle is one pixel smaller than the control on the right and
                        // bottom, so the outline's far edges land on the last pixel inside it.
                        dh.FillRoundedRect(gxBack, new Rectangle(0, 0, Width - 1, Height - 1), this.Radius, this.GradientBackground, this.BorderColor, this.BorderWidth, this.GradientDirection);
                    }
                }
            }
            // Drawn after the fill and before the primitives, so the primitives appear on top of
            // the image.
            if (backgroundImage != null)
            {
                backgroundImage.Draw(gxBack, imageRect);
            }
            if (this.Primitives != null && this.Primitives.Count > 0)
                this.Primitives.Draw(gxBack, new System.Drawing.Point(0, 0));
        }

        /// <summary>
        /// Dereferences backgroundImage, so callers must check it for null first, as DrawBackGround
        /// does.
        /// </summary>
        Rectangle imageRect
        {
            get
            {
                return GetAlignedRectangle(BackgroundImageAlignment, StretchBackgroundImage, backgroundImage.Size.Width, backgroundImage.Size.Height);
            }
        }

        /// <summary>
        /// Last baseline size divided by the scale dimensions; it stays Size.Empty until OnLoad
        /// sets it.
        /// </summary>
        Size resizeKoeff = Size.Empty;

        /// <summary>
        /// The setter divides by the scale dimensions and truncates, and the getter multiplies
        /// back. With a scale of 2, a width of 241 is stored as 120 and read back as 240. The
        /// getter casts the scale to int before multiplying.
        /// </summary>
        Size scaledSize
        {
            get
            {
                return new Size((int)HardwareParameters.ScaleFactor.ScaleDimensions.Width * resizeKoeff.Width,
                    (int)HardwareParameters.ScaleFactor.ScaleDimensions.Height * resizeKoeff.Height);
            }
            set
            {
                this.resizeKoeff = new Size((int)(value.Width / HardwareParameters.ScaleFactor.ScaleDimensions.Width),
                    (int)(value.Height / HardwareParameters.ScaleFactor.ScaleDimensions.Height));
            }
        }

        protected override void OnResize(EventArgs e)
        {
            base.OnResize(e);
            if (!isFirstDraw)
            {
                // An empty baseline, for example from a zero-sized control at first paint, skips
                // resizing.
                Size p = scaledSize;
                if (!p.IsEmpty)
                {
                    // Primitives receive the growth or shrinkage since the last baseline; going
                    // from 240 to 300 wide passes +60. The new size then becomes the baseline.
                    this.Primitives.ResizeItems(this.Size.Width - scaledSize.Width, this.Size.Height - scaledSize.Height);
                    scaledSize = Size;
                }
            }
        }

        protected override bool ShouldSerializeBackgroundOpacityPercent()
        {
            return this.BackgroundOpacityPercent != 85;
        }

        protected override void ResetBackgroundOpacityPercent()
        {
            this.BackgroundOpacityPercent = 85;
        }

        void gradientBackground_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            // Repaints the background whenever the gradient object raises PropertyChanged.
            this.RedrawBackground();
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                // Releases the background image; the base class disposal runs afterwards whether
                // or not disposing is set.
                if (backgroundImage != null)
                {
                    backgroundImage.Dispose();
                    backgroundImage = null;
                }
            }
            base.Dispose(disposing);
        }

    }
}
