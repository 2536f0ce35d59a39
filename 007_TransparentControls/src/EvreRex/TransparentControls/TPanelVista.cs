/*
 * Fakes transparency for a panel: it copies its parent's pixels under its bounds, draws a rounded
 * gradient rectangle with a border over them and blends the result at a chosen opacity.
 * OnPaintBackground picks a path by platform: on Windows CE, DrawSurface uses
 * CreateOffsetImageContent to bake the opacity into the cached offscreenImage_, while elsewhere
 * DrawContent caches the opaque composite and blends it at draw time. Both paths read the parent
 * through GetBackground. The cache is discarded on property changes, resizes, gradient edits and
 * parent notifications. OnPropertyChanged always raises GraphicsChanged, so panels nested in this
 * one discard theirs in turn and can read this panel's pixels through GetMyBackground.
 */
using System;
using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Design;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using EvreRex.Common;
using EvreRex.Common.Drawing;

namespace EvreRex.TransparentControls
{
    [ToolboxItem(false)]
    [DesignTimeVisible(false)]
    public class TPanelVista : Panel, IControlBackground, IControlBitmap, INotifyPropertyChanged {
        /// <summary>
        /// Parameterless delegate used to marshal DiscardSurface and Invalidate onto the UI thread
        /// with BeginInvoke.
        /// </summary>
        private delegate void UiCallback();

        #region Private Variables
        private PropertyChangedEventHandler PropertyChanged_;
        private DrawingHelper draw_;
        private InkColor gradientBackground_;
        private Color borderColor_ = Color.Transparent;
        private float borderWidth_ = 1;
        /// <summary>
        /// Cached composite of parent pixels and rounded rectangle at the current size; null means
        /// stale.
        /// </summary>
        private Bitmap offscreenImage_;
        private int radius_ = 0;
        /// <summary>
        /// True while OnPaintBackground runs, so Parent_PropertyChanged does not call Refresh from
        /// inside a paint.
        /// </summary>
        private bool inPaint_;
        /// <summary>
        /// Parent the handlers were attached to, kept so they can still be detached after Parent
        /// has changed.
        /// </summary>
        private Control parent_;
        /// <summary>
        /// Set once by Dispose(bool); afterwards painting stops and the image getters return null.
        /// </summary>
        private bool isDisposed_;
        /// <summary>
        /// 255 is opaque, and any value from 250 up is drawn without blending.
        /// </summary>
        private byte opacity_ = 255;
        #endregion

        #region Construction
        /// <summary>
        /// SetDefaults runs first so the gradient exists and is subscribed before anything can
        /// paint.
        /// </summary>
        public TPanelVista() {
            // Initialize default values
            SetDefaults();
            draw_ = new DrawingHelper();
            Disposed += new EventHandler(TPanelVista_Disposed);
        }

        /// <summary>
        /// Runs when Control disposal raises Disposed and routes it to the local Dispose;
        /// isDisposed_ makes a repeated call a no-op.
        /// </summary>
        private void TPanelVista_Disposed(object sender, EventArgs e) {
            Dispose();
        }
        #endregion

        #region public Events
        /// <summary>
        /// Occurs when a drawing property has been changed
        /// </summary>
        [Category("Parameters"),
        Description("Occurs when a control drawing property has been changed.")]
        public event PropertyChangedEventHandler PropertyChanged {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add {
                PropertyChanged_ += value;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove {
                PropertyChanged_ -= value;
            }
        }

        /// <summary>
        /// The method called when a property on the panel has changed
        /// </summary>
        protected virtual void OnPropertyChanged(PropertyChangedEventArgs e) {
            if (PropertyChanged_ != null)
                PropertyChanged_(this, e);
            // Unlike TPanel, every property change also raises GraphicsChanged, so each child
            // panel subscribed to it drops its cache.
            OnGraphicsChanged(EventArgs.Empty);
        }
        #endregion

        #region public Properties
        [Category("Appearance"), Description("Get or set border color for the transparent panel")]
        public Color BorderColor {
            get { return borderColor_; }
            set {
                // There is no equality check and no PropertyChanged here: each assignment forces a
                // rebuild at the next paint, but subscribers are not told.
                borderColor_ = value;
                DiscardSurface();
                Invalidate();
            }
        }

        protected virtual bool ShouldSerializeBorderColor() { return !borderColor_.Equals(Color.Transparent); }

        [Category("Appearance"), Description("Get or set border width for the transparent panel")]
        public float BorderWidth {
            get { return borderWidth_; }
            set {
                borderWidth_ = value;
                DiscardSurface();
                Invalidate();
            }
        }

        protected virtual bool ShouldSerializeBorderWidth() { return borderWidth_ != 1.0f; }

        [Category("Appearance"), Description("Get or set gradient background for the transparent panel")]
        public InkColor GradientBackground {
            get {
                return gradientBackground_;
            }
            set {
                // The handler moves from the old gradient to the new one, so edits to a replaced
                // gradient stop causing repaints; a null value leaves nothing subscribed.
                if (gradientBackground_ != null)
                    gradientBackground_.PropertyChanged -= gradBack_PropertyChangedEvent;
                gradientBackground_ = value;
                if (gradientBackground_ != null)
                    gradientBackground_.PropertyChanged += gradBack_PropertyChangedEvent;
                DiscardSurface();
                Invalidate();
                OnPropertyChanged(new PropertyChangedEventArgs("GradientBackground"));
            }
        }

        protected virtual bool ShouldSerializeGradientBackground() { return gradientBackground_ != null; }

        [Category("Appearance"), Description("Get or set opacity of the background for the transparent panel")]
        public byte Opacity {
            get { return opacity_; }
            set {
                // Opacity is baked into the Windows CE cache and applied at draw time elsewhere,
                // so the discard is needed on both paths.
                if (opacity_ != value) {
                    opacity_ = value;
                    DiscardSurface();
                    Invalidate();
                    OnPropertyChanged(new PropertyChangedEventArgs("Opacity"));
                }
            }
        }

        protected virtual bool ShouldSerializeOpacity() { return opacity_ != 255; }

        /// <summary>
        /// Only the bitmap is released; the next paint, or a Windows CE image read, rebuilds it
        /// from the current settings.
        /// </summary>
        private void DiscardSurface() {
            if (offscreenImage_ != null) {
                offscreenImage_.Dispose();
                offscreenImage_ = null;
            }
        }

        [Category("Appearance"), Description("Get or set corners rounding for the transparent panel")]
        public int Radius {
            get { return radius_; }
            set {
                if (radius_ != value) {
                    radius_ = value;
                    DiscardSurface();
                    Invalidate();
                    OnPropertyChanged(new PropertyChangedEventArgs("Radius"));
                }
            }
        }

        protected virtual bool ShouldSerializeRadius() { return radius_ != 0; }

        #region IControlBackground Members
        /// <summary>
        /// Get the <see cref="Bitmap" /> instance that is drawn on the background of the panel.
        /// </summary>
        [Browsable(false)]
        public Bitmap BackgroundImage {
            get {
                // On Windows CE the cache is built here on demand; on other platforms only
                // painting builds it, so this returns null until the first paint and after each
                // discard.
                if (offscreenImage_ == null) {
                    if (isDisposed_) return offscreenImage_;

                    Rectangle rect = new Rectangle(0, 0, Width, Height);
                    if (Environment.OSVersion.Platform == PlatformID.WinCE) {
                        // Drawn non overrided object, and use it as background
                        CreateOffsetImageContent(rect, gradientBackground_, borderColor_, borderWidth_);
                    }
                }

                return offscreenImage_;
            }
        }

        internal void OnBitmapChanged(Bitmap image) {
        }
        #endregion

        #region IControlBitmap Members
        /// <summary>
        /// Get the <see cref="Bitmap" /> instance that is drawn on the background of the panel.
        /// </summary>
        [Browsable(false)]
        public Bitmap OffscreenImage {
            get {
                // Same lazy build as BackgroundImage; nested panels read this property through
                // IControlBackground in GetBackground.
                if (offscreenImage_ == null) {
                    if (isDisposed_) return offscreenImage_;

                    Rectangle rect = new Rectangle(0, 0, Width, Height);
                    if (Environment.OSVersion.Platform == PlatformID.WinCE) {
                        // Drawn non overrided object, and use it as background
                        CreateOffsetImageContent(rect, gradientBackground_, borderColor_, borderWidth_);
                    }
                }

                return offscreenImage_;
            }
        }
        #endregion
        #endregion

        #region DrawingPanel member
        protected override void OnParentChanged(EventArgs e) {
            // Handlers on the previous parent are removed first; a new delegate over the same
            // method and target compares equal, so -= finds the one added earlier. A null parent,
            // or one implementing neither interface, gets no handlers.
            base.OnParentChanged(e);

            if (parent_ != null) {
                if (parent_ is IControlBitmap)
                    (parent_ as IControlBitmap).GraphicsChanged -= new GraphicsChangedEventHandler(Parent_GraphicsChanged);
                if (parent_ is INotifyPropertyChanged)
                    (parent_ as INotifyPropertyChanged).PropertyChanged -= new PropertyChangedEventHandler(Parent_PropertyChanged);
            }

            if (Parent is IControlBitmap)
                (Parent as IControlBitmap).GraphicsChanged += new GraphicsChangedEventHandler(Parent_GraphicsChanged);
            if (Parent is INotifyPropertyChanged)
                (Parent as INotifyPropertyChanged).PropertyChanged += new PropertyChangedEventHandler(Parent_PropertyChanged);

            parent_ = Parent;
        }

        /// <summary>
        /// The parent's pixels changed, so the composite that contains them is stale; the repaint
        /// is deferred through Invalidate.
        /// </summary>
        private void Parent_GraphicsChanged(object sender, EventArgs e) {
            DiscardSurface();
            Invalidate();
        }

        private void Parent_PropertyChanged(object sender, PropertyChangedEventArgs e) {
            // While this panel paints, a parent building its buffer raises this event, and a
            // Refresh would paint again inside the paint, so the change is only passed on.
            if (inPaint_) {
                // Bubble property change event
                OnPropertyChanged(e);
            } else {
                // Repaint my background
                DiscardSurface();
                // Refresh repaints at once, so the new parent pixels are in place before this
                // panel's own subscribers hear of the change.
                Refresh();
                OnPropertyChanged(e);
            }
        }
        #endregion

        ~TPanelVista() {
            // The finalizer path touches no managed objects; it only marks the instance disposed.
            Dispose(false);
        }

        #region IDispose Members
        /// <summary>
        /// new hides Control.Dispose(); a call made through a Control or IDisposable reference
        /// reaches this method through the Disposed event.
        /// </summary>
        public new void Dispose() {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        private void Dispose(bool disposing) {
            if (!isDisposed_) {
                if (disposing) {
                    if (draw_ != null)
                        draw_.DeInitialize();
                    // Detaching from the gradient and the parent keeps their event lists from
                    // holding on to this panel.
                    gradientBackground_.PropertyChanged -= gradBack_PropertyChangedEvent;
                    if (parent_ != null) {
                        if (parent_ is IControlBitmap)
                            (parent_ as IControlBitmap).GraphicsChanged -= new GraphicsChangedEventHandler(Parent_GraphicsChanged);
                        if (parent_ is INotifyPropertyChanged)
                            (parent_ as INotifyPropertyChanged).PropertyChanged -= new PropertyChangedEventHandler(Parent_PropertyChanged);
                        parent_ = null;
                    }
                    DiscardSurface();
                }
                isDisposed_ = true;
            }
        }
        #endregion

        #region Private Implementation
        private void SetDefaults() {
            gradientBackground_ = new InkColor();
            gradientBackground_.SetDefaultValues(
                Color.FromArgb(97, 97, 97), Color.Empty, Color.Empty, Color.FromArgb(32, 32, 32));
            gradientBackground_.PropertyChanged += new PropertyChangedEventHandler(gradBack_PropertyChangedEvent);
        }

        /// <summary>
        /// Off the UI thread, BeginInvoke queues both calls in order on the UI thread, so the
        /// discard lands before the repaint.
        /// </summary>
        private void gradBack_PropertyChangedEvent(object sender, PropertyChangedEventArgs e) {
            if (InvokeRequired) {
                BeginInvoke(new UiCallback(DiscardSurface));
                BeginInvoke(new UiCallback(Invalidate));
            } else {
                DiscardSurface();
                Invalidate();
            }
        }

        protected override void OnResize(EventArgs e) {
            // The cache is sized to the old client area, so it must be rebuilt.
            DiscardSurface();
            base.OnResize(e);
        }

        protected override void OnPaintBackground(PaintEventArgs e) {
            if (isDisposed_) return;

            inPaint_ = true;
            Rectangle rectangle = new Rectangle(0, 0, Width, Height);
            // Windows CE draws an opacity-baked cache as is; other platforms composite and blend
            // in DrawContent.
            if (Environment.OSVersion.Platform == PlatformID.WinCE) {
                DrawSurface(e.Graphics, rectangle, gradientBackground_, borderColor_, borderWidth_);
            } else {
                DrawContent(e.Graphics, rectangle, gradientBackground_, borderColor_, borderWidth_);
            }
            inPaint_ = false;
        }

        private void DrawBorders(Graphics g) {
            if (borderColor_.Equals(Color.Transparent)) return;
            using (Pen pen = new Pen(borderColor_)) {
                g.DrawLine(pen, 0, Height - 1, Width - 1, Height - 1);
            }
        }

        private void DrawTopBorders(Graphics g) {
            if (borderColor_.Equals(Color.Transparent)) return;
            using (Pen pen = new Pen(borderColor_)) {
                g.DrawLine(pen, 0, 1, Width - 1, 1);
            }
        }


        private void DrawContent(Graphics g, Rectangle rect, InkColor gradient, Color borderColor, float borderWidth) {
            // The parent's buffer is built before this surface exists: building it raises
            // GraphicsChanged, which disposes this surface while a Graphics still draws on it.
            if (Parent is IControlBackground) _ = (Parent as IControlBackground).OffscreenImage;
            // Built once per discard: parent pixels first, then the rounded rectangle. The bounds
            // are one pixel smaller than the bitmap so the right and bottom border fall inside it,
            // e.g. (0,0,99,39) for a 100x40 panel.
            if (offscreenImage_ == null) {
                offscreenImage_ = new Bitmap(rect.Width, rect.Height);
                using (Graphics gfxBack = Graphics.FromImage(offscreenImage_)) {
                    Rectangle actualGfxBounds = new Rectangle(0, 0, rect.Width - 1, rect.Height - 1);
                    GetBackground(gfxBack, new Point(0, 0));
                    // Leaves this pass empty when GetBackground has nulled the bitmap through the
                    // parent's GraphicsChanged.
                    if (offscreenImage_ == null) return;
                    // Create over background with gradient
                    DrawingRoundedRectangle(gfxBack, actualGfxBounds, gradient, borderColor, borderWidth);
                }
            }
            // Parent pixels go to the target first so that a blended cache lets them show through;
            // at full opacity the cache, which already contains them, covers them entirely.
            GetBackground(g, new Point(0, 0));
            if (offscreenImage_ != null) {
                // At opacity 200 the cache is blended at 200; at 252 it is copied unchanged.
                if (opacity_ >= 250)
                    g.DrawImage(offscreenImage_, rect.X, rect.Y);
                else
                    BmGraphics.DrawAlpha(g, offscreenImage_, opacity_, rect.X, rect.Y);
            }
        }

        private void DrawSurface(Graphics g, Rectangle rect, InkColor gradient, Color borderColor, float borderWidth) {
            // The opacity is already applied inside the cache, so it is drawn unblended.
            CreateOffsetImageContent(rect, gradient, borderColor, borderWidth);
            g.DrawImage(offscreenImage_, rect.X, rect.Y);
        }

        private void CreateOffsetImageContent(Rectangle rect, InkColor gradient, Color borderColor, float borderWidth) {
            if (offscreenImage_ == null) {
                // Draw the parent background and the rounded rectangle into a temporary bitmap
                Bitmap bitmap = new Bitmap(rect.Width, rect.Height);
                using (Graphics gfxDest = Graphics.FromImage(bitmap)) {
                    Rectangle actualGfxBounds = new Rectangle(0, 0, rect.Width - 1, rect.Height - 1);
                    GetBackground(gfxDest, new Point(0, 0));
                    DrawingRoundedRectangle(gfxDest, actualGfxBounds, gradient, borderColor, borderWidth);
                }

                // Alpha-blend bitmap and sent it to Offscreen
                offscreenImage_ = new Bitmap(rect.Width, rect.Height);
                // Below 250 the temporary composite is blended at opacity_ over a fresh copy of
                // the parent pixels, so the stored cache is the final look; from 250 up it is
                // copied unchanged.
                using (Graphics gfxPrev = Graphics.FromImage(offscreenImage_)) {
                    if (opacity_ >= 250)
                        gfxPrev.DrawImage(bitmap, 0, 0);
                    else {
                        GetBackground(gfxPrev, new Point(0, 0));
                        BmGraphics.DrawAlpha(gfxPrev, bitmap, opacity_, 0, 0);
                    }
                }

                // Discard used object
                if (bitmap != null) {
                    bitmap.Dispose();
                    bitmap = null;
                }
            }
        }

        private void GetBackground(Graphics g, Point pt) {
            // Copies the parent buffer region under this panel to pt on g, using Bounds in parent
            // client coordinates as the source; without a buffer the parent's BackColor is used. A
            // parent that also implements IControlBitmap then draws its GetMyBackground output for
            // the same area over that copy.
            if (Parent is IControlBackground) {
                IControlBackground sb = Parent as IControlBackground;
                if (sb == null || sb.OffscreenImage == null) {
                    g.Clear(Parent.BackColor);
                    return;
                }

                // Get background bitmap
                Rectangle actualImageBounds = Bounds;
                Rectangle sourceImageBounds = Bounds;
                actualImageBounds.X = sourceImageBounds.X; 
                actualImageBounds.Y = Bounds.Y;

                g.DrawImage(sb.OffscreenImage, pt.X, pt.Y,
                    actualImageBounds,
                    GraphicsUnit.Pixel);
            }
            if (Parent is IControlBitmap)
                (Parent as IControlBitmap).GetMyBackground(g, Bounds);
        }


        private void DrawingRoundedRectangle(Graphics g, Rectangle rectangle, InkColor gradient, Color borderColor, float borderWidth) {
            // Anti-aliasing is switched on only under Windows CE; the fill direction here is
            // always horizontal, whatever the gradient.
            if (Environment.OSVersion.Platform == PlatformID.WinCE) {
                draw_.SetSmoothingMode(SmoothingMode.AntiAlias);
            }
            draw_.FillRoundedRect(g,
                rectangle,
                this.radius_, 
                gradient,
                borderColor, borderWidth, 
                GradientFillDirection.Horizontal);
        }

        /// <summary>
        /// Maps the four gradient colors to stops at 0, 50 and 100 percent, with Color2 and Color3
        /// both at 50 and each skipped when Empty; the SetDefaults colors give just two stops, 0
        /// and 100.
        /// </summary>
        private GradientTemplate BuildTemplateFromColor(InkColor cg) {
            GradientTemplate template = new GradientTemplate();

            template.FillDirection = GradientFillDirection.Horizontal;

            template.Add(new InkPosition(0, cg.Color1));
            if (!cg.Color2.Equals(Color.Empty))
                template.Add(new InkPosition(50, cg.Color2));
            if (!cg.Color3.Equals(Color.Empty))
                template.Add(new InkPosition(50, cg.Color3));

            template.Add(new InkPosition(100, cg.Color4));

            return template;
        }
        #endregion

        #region IControlBitmap Members

        /// <summary>
        /// Gives a nested panel this panel's pixels under area, its Bounds here, drawn at 0,0 of
        /// gfx. On Windows CE with a cache the area is copied from it; otherwise the full
        /// background is painted into a temporary bitmap through the normal paint path and the area
        /// is cut from that.
        /// </summary>
        public void GetMyBackground(Graphics gfx, Rectangle area) {
            if (OffscreenImage != null && Environment.OSVersion.Platform == PlatformID.WinCE) {
                gfx.DrawImage(OffscreenImage, 0, 0, area, GraphicsUnit.Pixel);
            } else {
                using (Bitmap parentBmp = new Bitmap(Width, Height)) {
                    using (Graphics gfxPrev = Graphics.FromImage(parentBmp)) {
                        OnPaintBackground(new PaintEventArgs(gfxPrev, new Rectangle(0, 0, this.Width, this.Height)));
                        // A parent that builds its buffer during that paint discards the surface
                        // half way and nothing is drawn (see DrawContent); the second pass draws it.
                        if (offscreenImage_ == null)
                            OnPaintBackground(new PaintEventArgs(gfxPrev, new Rectangle(0, 0, this.Width, this.Height)));
                        gfx.DrawImage(
                            parentBmp,
                            new Rectangle(0, 0, area.Width, area.Height), area, GraphicsUnit.Pixel);
                    }
                }
            }
        }

        public event GraphicsChangedEventHandler GraphicsChanged;

        protected virtual void OnGraphicsChanged(EventArgs e) {
            if (GraphicsChanged != null) {
                GraphicsChanged(this, e);
            }
        }
        #endregion
    }
}
