/*
 * Paints a background color and an optional bitmap, either stretched to the client size or at its
 * own size, and can keep the result in an offscreen bitmap that child controls copy from to look
 * transparent. OnPaintBackground either copies that buffer or, with EnableDoubleBuffering off,
 * paints straight to the screen. BuildDrawingContext builds the buffer lazily, and
 * DiscardDrawingContext throws it away whenever size, color, image or stretch mode change, so the
 * next paint or OffscreenImage read rebuilds it. Each rebuild raises PropertyChanged with the name
 * "GraphicsChanged", which OnPropertyChanged also turns into a GraphicsChanged event so children
 * drop their cached copies.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.Security;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using EvreRex.Common;

namespace EvreRex.TransparentControls
{
    [ToolboxItem(false)]
    [DesignTimeVisible(false)]
    public class TPanel : Panel, IControlBackground, IControlBitmap, INotifyPropertyChanged {

        #region Private Variables
        private PropertyChangedEventHandler PropertyChanged_;
        private bool stretchBackground = true;
        private bool enableDoubleBuffering = true;
        /// <summary>
        /// Source bitmap set through BackgroundImage; null means only BackColor is painted.
        /// </summary>
        private Bitmap backgroundImage_;
        /// <summary>
        /// Cached rendering of the whole client area, owned and disposed together with
        /// offscreenImageGfx_; null means stale.
        /// </summary>
        private Bitmap offscreenImage_;
        private Graphics offscreenImageGfx_;
        /// <summary>
        /// Destination rectangle for stretched drawing, holding the client size as of the last
        /// OnResize.
        /// </summary>
        private Rectangle actualImageBounds_;
        /// <summary>
        /// Full pixel size of backgroundImage_, refreshed only when a non-null image is assigned.
        /// </summary>
        private Rectangle sourceImageBounds_;
        #endregion

        #region Construction
        public TPanel() {
        }
        #endregion

        #region public Events
        /// <summary>
        /// Occurs when a drawing property has been changed
        /// </summary>
        [Category("Parameters"),
        Description("Occurs when a transitional drawing property has been changed.")]
        public event PropertyChangedEventHandler PropertyChanged {
            // Synchronized on an instance accessor locks this object, so concurrent subscribe and
            // unsubscribe calls do not lose handlers.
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
            // Only the "GraphicsChanged" name, raised by BuildDrawingContext after a rebuild, is
            // forwarded to the GraphicsChanged event; other names reach PropertyChanged
            // subscribers only.
            if (e.PropertyName == "GraphicsChanged") OnGraphicsChanged(EventArgs.Empty);
        }
        #endregion

        #region public Properties

        /// <summary>
        /// Get or Set flag indicating whatever background bitmap should be resized
        /// or to be drawn on it's original size
        /// </summary>
        [Category("Behavior"), Description("Get or Set flag indicating whatever background bitmap should be resized " +
            "or to be drawn on it's original size")]
        public bool StretchBackground {
            get { return stretchBackground; }
            set {
                if (stretchBackground != value) {
                    stretchBackground = value;
                    // The buffer still holds the old layout, so it is dropped before the repaint
                    // is requested.
                    DiscardDrawingContext();
                    Invalidate();
                    OnPropertyChanged(new PropertyChangedEventArgs("StretchBackground"));
                }
            }
        }

        /// <summary>
        /// Verifies whatever StretchBackground property value should be serialized
        /// </summary>
        /// <returns>The value indicating property set or not</returns>
        protected virtual bool ShouldSerializeStretchBackground() { return !stretchBackground; }

        #region Private Implementation
        /// <summary>
        /// Force the <see cref="TPanel" /> to repaint its entire surface.
        /// </summary>
        public override Color BackColor {
            get {
                return base.BackColor;
            }
            set {
                base.BackColor = value;

                // The color is the fill under the image, so the cached buffer is stale; no
                // PropertyChanged is raised here.
                DiscardDrawingContext();
                Invalidate();
            }
        }
        #endregion

        /// <summary>
        /// Get or Set flag indicating whatever double buffering has to be enabled during drawing of background
        /// </summary>
        [Category("Behavior"), Description("Get or Set flag indicating whatever double buffering has to be enabled "+
            "during drawing of background")]
        public bool EnableDoubleBuffering {
            get { return enableDoubleBuffering; }
            set { 
                if (enableDoubleBuffering != value) {
                    // Nothing is discarded or invalidated; the new mode takes effect at the next
                    // OnPaintBackground.
                    enableDoubleBuffering = value;
                    OnPropertyChanged(new PropertyChangedEventArgs("EnableDoubleBuffering"));
                }
            }
        }

        /// <summary>
        /// Get or Set the <see cref="Bitmap" /> instance to paint on the background of 
        /// this <see cref="TPanel" />.
        /// </summary>
        [Category("Behavior"), Description("Get or Set the Bitmap instance to paint on the background of this TPanel.")]
        public Bitmap BackgroundImage {
            get {
                return backgroundImage_;
            }
            set {
                backgroundImage_ = value; 
                UpdateBackground();
                OnPropertyChanged(new PropertyChangedEventArgs("BackgroundImage"));
            }
        }

        /// <summary>
        /// With a null image sourceImageBounds_ keeps its old value, which DrawImage never reads
        /// because it checks the image first.
        /// </summary>
        private void UpdateBackground() {
            if (backgroundImage_ != null)
                sourceImageBounds_ = new Rectangle(0, 0, backgroundImage_.Width, backgroundImage_.Height);
            DiscardDrawingContext();
            Invalidate();
        }

        /// <summary>
        /// Get the <see cref="Bitmap" /> instance that contains the background of this TPanel.
        /// </summary>
        [Browsable(false)]
        public Bitmap OffscreenImage {
            get {
                // Reading this property builds the buffer on demand, which can raise
                // GraphicsChanged as a side effect.
                if (offscreenImage_ == null)
                    BuildDrawingContext();
                return offscreenImage_;
            }
        }

        protected override void OnPaintBackground(PaintEventArgs e) {
            if (enableDoubleBuffering) {
                BuildDrawingContext();
                e.Graphics.DrawImage(offscreenImage_, 0, 0);
            } else {
                DrawImage(e.Graphics);
            }
        }

        private void BuildDrawingContext() {
            // Builds only after a discard, so repeated paints reuse one bitmap sized to Width and
            // Height at build time; a zero width or height makes the Bitmap constructor throw.
            if (offscreenImage_ == null) {
                //  Create the offscreen buffer bitmap
                offscreenImage_ = new Bitmap(Width, Height);
                offscreenImageGfx_ = Graphics.FromImage(offscreenImage_);

                DrawImage(offscreenImageGfx_);
                OnPropertyChanged(new PropertyChangedEventArgs("GraphicsChanged"));
            }
        }

        private void DrawImage(Graphics g) {
            g.Clear(this.BackColor);
            if (backgroundImage_ != null && g != null) {
                // Stretched, a 400x300 image in a 200x100 panel is scaled to fill it; not
                // stretched, it is drawn 1:1 from the top left corner and the rest is clipped.
                if (stretchBackground) {
                    g.DrawImage(backgroundImage_,
                        actualImageBounds_,
                        sourceImageBounds_,
                        GraphicsUnit.Pixel);
                } else {
                    g.DrawImage(backgroundImage_,
                        sourceImageBounds_,
                        sourceImageBounds_,
                        GraphicsUnit.Pixel);
                }
            }
        }

        protected override void OnResize(EventArgs e) {
            DiscardDrawingContext();
            actualImageBounds_ = new Rectangle(0, 0, this.Width, this.Height);
            base.OnResize(e);
        }

        private void DiscardDrawingContext() {
            // Bitmap and Graphics are released and nulled together, and the null bitmap is what
            // makes BuildDrawingContext rebuild.
            if (offscreenImage_ != null) {
                offscreenImage_.Dispose();
                offscreenImage_ = null;
            }

            if (offscreenImageGfx_ != null) {
                offscreenImageGfx_.Dispose();
                offscreenImageGfx_ = null;
            }
        }
        #endregion

        #region IControlBackground Members

        /// <summary>
        /// area is the child's Bounds in this panel's client coordinates and is drawn at 0,0 of
        /// gfx; for a child at (10,20) sized 50x30, buffer pixels 10..59 by 20..49 are copied.
        /// </summary>
        public void GetMyBackground(Graphics gfx, Rectangle area) {
            if (OffscreenImage != null) {
                gfx.DrawImage(OffscreenImage, 0, 0, area, GraphicsUnit.Pixel);
            } else
                gfx.Clear(this.BackColor);
        }

        #endregion

        #region IControlBitmap Members

        public event GraphicsChangedEventHandler GraphicsChanged;

        protected virtual void OnGraphicsChanged(EventArgs e) {
            if (GraphicsChanged != null) {
                GraphicsChanged(this, e);
            }
        }

        #endregion
    }
}
