using System;
using System.Drawing;
using EvreRex.Common;
using HardwareParameters = EvreRex.Common.HardwareParameters;
using EvreRex.Common.Layout;
using System.Drawing.Imaging;

namespace EvreRex.TouchList
{
    /// <summary>
    /// This class represents a rectangle item
    /// </summary>
    public class ItemStyleRectangle : ItemStyle
    {
        /// <summary>
        /// The parameterless constructor sets this as the Name, and ShouldSerializeName and
        /// ResetName must use the same value so that the default is not written.
        /// </summary>
        internal static string KDefaultItemRectangleName = "itemRectangleStyleSample1";

        #region Owned Data Members

        /// <summary>
        /// Default configuration for Inkcolor when gradient is enabled.
        /// </summary>
        private static Color KDefaultInkColor = Color.FromArgb(57, 57, 57);

        /// <summary>
        /// Background color
        /// </summary>
        private Color _fillColor = Color.Transparent;

        /// <summary>
        /// Border color
        /// </summary>
        private Color _borderColor = KDefaultInkColor;

        /// <summary>
        /// Corner radius
        /// </summary>
        private float _radius = 0;
        /// <summary>
        /// Gradient properties
        /// </summary>
        private Common.Drawing.InkColor _gradientBackground;
        /// <summary>
        /// Fill With Gradient
        /// </summary>
        private bool _useGradient;
        /// <summary>
        /// Transparent background color for Gradient
        /// </summary>
        private readonly static Color KTransparentColor = Color.Magenta;
        /// <summary>
        /// Bitmap with the rectangle in gradient color
        /// </summary>
        private Bitmap _bitmapRect;
        /// <summary>
        /// For image color transparent
        /// </summary>
        private ImageAttributes _imageAttributes;
        /// <summary>
        /// Holds the drawing helper instance, which draws rounded corner rectangles.
        /// </summary>
        private Common.Drawing.DrawingHelper _drawingHelper;

        #endregion

        /// <summary>
        /// Flag that rembers if this instance has been disposed
        /// </summary>
        private bool _isDisposed = false;

        #region Constructor/Destructor

        /// <summary>
        /// Constructor
        /// </summary>
        public ItemStyleRectangle()
            : base()
        {
            // It's important to initialize to some values in the parameterless constructor
            // that is used by the serialization mechanism.
            this._gradientBackground = new Common.Drawing.InkColor(Color.FromArgb(74, 77, 74), Color.Empty, Color.Empty, Color.FromArgb(33, 33, 33));
            // This subscription is what lets edits to the gradient's own colors discard the cached
            // bitmap.
            this._gradientBackground.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(_gradientBackground_PropertyChanged);
            this._drawingHelper = new Common.Drawing.DrawingHelper();

            Name = KDefaultItemRectangleName;
        }

        /// <summary>
        /// Copy Constructor
        /// </summary>
        /// <param name="original">original instance of the object being copied</param>
        public ItemStyleRectangle(ItemStyleRectangle original)
            : base(original)
        {
            this.RectangleBorderColor = original.RectangleBorderColor;
            this.DisplayMember = original.DisplayMember;
            this.FillColor = original.FillColor;
            // The InkColor is rebuilt from its four colors instead of being shared, so that edits
            // to the copy's gradient do not affect the original.
            this.GradientBackground = new Common.Drawing.InkColor(original.GradientBackground.Color1, original.GradientBackground.Color2, original.GradientBackground.Color3, original.GradientBackground.Color4);
            this.Radius = original.Radius;
            this.UseGradient = original.UseGradient;
            this._drawingHelper = new Common.Drawing.DrawingHelper();
        }

        #endregion

        #region Properties

        #region Overrides

        /// <summary>
        /// Overriden. Maps to the FillColor property.
        /// </summary>
        public override Color BackColor
        {
          // BackColor and FillColor are the same value; setting either one raises only FillColor's
          // PropertyChanged.
          get
          {
            return this.FillColor;
          }
          set
          {
            this.FillColor = value;
          }
        }

        /// <summary>
        /// Background color
        /// </summary>
        public Color FillColor
        {
            get
            {
                return _fillColor;
            }
            set
            {
                _fillColor = value;
                OnPropertyChanged(Utilities.NameOf(()=>FillColor));                
            }
        }

        /// <summary>
        /// Internal function used in designer
        /// </summary>
        /// <returns></returns>
        protected virtual bool ShouldSerializeFillColor()
        {
            return FillColor != Color.Transparent;
        }
        /// <summary>
        /// Internal function used in designer
        /// </summary>
        protected virtual void ResetFillColor()
        {
            FillColor = Color.Transparent;
        }

        protected override bool ShouldSerializeName()
        {
            return Name != KDefaultItemRectangleName;
        }

        protected override void ResetName()
        {
            Name = KDefaultItemRectangleName;
        }

        /// <summary>
        /// Border color
        /// </summary>
        public Color RectangleBorderColor
        {
            get
            {
                return _borderColor;
            }
            set
            {
                // Changing the border color discards the cached gradient bitmap, because the
                // border is drawn into that bitmap.
                _borderColor = value;                                                  
                //Delete the existing bitmap
                CreateGradientBackground();

                OnPropertyChanged(Utilities.NameOf(()=>RectangleBorderColor));                                
            }
        }
        /// <summary>
        /// Internal function used in designer
        /// </summary>
        /// <returns></returns>
        protected virtual bool ShouldSerializeRectangleBorderColor()
        {
            return RectangleBorderColor != KDefaultInkColor;
        }
        /// <summary>
        /// Internal function used in designer
        /// </summary>
        protected virtual void ResetRectangleBorderColor()
        {
            RectangleBorderColor = KDefaultInkColor;
        }

        /// <summary>
        /// Corner radius
        /// </summary>
        public float Radius
        {
            get
            {
                // The getter returns the stored, unscaled value; the display scale is applied
                // when drawing.
                return _radius;
            }
            set
            {
                _radius = value;                
                CreateGradientBackground();

                OnPropertyChanged(Utilities.NameOf(()=>Radius));                             
            }
        }
        /// <summary>
        /// Internal function used in designer
        /// </summary>
        /// <returns></returns>
        protected virtual bool ShouldSerializeRadius()
        {
            // The default of 6 is compared against the stored value, while the field initializer
            // is 0, so a new instance may still be serialized.
            return Radius != 6;
        }
        /// <summary>
        /// Internal function used in designer
        /// </summary>
        protected virtual void ResetRadius()
        {
            Radius = 6;
        }

        /// <summary>
        /// Specify the gradient background
        /// </summary>
        public Common.Drawing.InkColor GradientBackground
        {
            get
            {
                return _gradientBackground;
            }
            set
            {
                //Need to unsubscribe from old instance's events
                if (_gradientBackground != null)
                {
                    _gradientBackground.PropertyChanged -= new System.ComponentModel.PropertyChangedEventHandler(_gradientBackground_PropertyChanged);
                }

                // A null value is not guarded against; subscribing on the next line would then
                // throw.
                _gradientBackground = value;

                //Subscribe to the new instance's events
                _gradientBackground.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(_gradientBackground_PropertyChanged);

                CreateGradientBackground();

                OnPropertyChanged(Utilities.NameOf(()=>GradientBackground));                              
            }
        }
        /// <summary>
        /// Handles property changes of the gradient background
        /// </summary>
        /// <param name="sender">Event Source</param>
        /// <param name="e">Event Args</param>
        private void _gradientBackground_PropertyChanged(object sender, System.ComponentModel.PropertyChangedEventArgs e)
        {
            // Any change to the gradient's colors discards the cache so that the next draw
            // rebuilds the bitmap.
            CreateGradientBackground();

            OnPropertyChanged(Utilities.NameOf(()=>GradientBackground));                        
        }

        /// <summary>
        /// Fill With Gradient
        /// </summary>
        public bool UseGradient
        {
            get
            {
                return _useGradient;
            }
            set
            {                
                _useGradient = value;
                //Delete the existing bitmap
                CreateGradientBackground();

                OnPropertyChanged(Utilities.NameOf(() => UseGradient));                                
            }
        }
        /// <summary>
        /// Internal function used in designer
        /// </summary>
        /// <returns></returns>
        protected virtual bool ShouldSerializeUseGradient()
        {
            return UseGradient;
        }
        /// <summary>
        /// Internal function used in designer
        /// </summary>
        protected virtual void ResetUseGradient()
        {
            UseGradient = false;
        }

        /// <summary>
        /// Delete the Existing Bitmap Cache.
        /// </summary>
        private void CreateGradientBackground()
        {
            // In spite of the name, this only drops the cached bitmap. The next gradient draw
            // rebuilds it at the size of the rectangle being drawn.
            if (_bitmapRect != null)
            {
                _bitmapRect.Dispose();
                _bitmapRect = null;
            }
        }

        #endregion

        #endregion

        #region Methods

        /// <summary>
        /// Draw for the designer
        /// </summary>        
        public override void DrawInDesigner(Graphics gr, Point anOffset)
        {
            FillItemBackground(gr, anOffset);

            base.DrawInDesigner(gr, anOffset);
               
            this.DrawRectangle(gr, anOffset);
        }

        /// <summary>
        /// Draws this item.
        /// </summary>
        /// <param name="gr">Graphics to draw with</param>
        /// <param name="rowItem">Row instance for this item</param>
        /// <param name="anOffset">Row item's offset position</param>
        /// <param name="pressed">Flag that represents if the item is pressed</param>
        public override void Draw(Graphics gr, RowItem rowItem, Point anOffset, bool pressed)
        {
            // Draw does not call FillItemBackground, since that override would draw the rectangle
            // a second time.
            this.DrawRectangle(gr, anOffset);

            base.Draw(gr, rowItem, anOffset, pressed);
        }

        /// <summary>
        /// Fills the background of this item
        /// </summary>
        /// <param name="gr">Graphics</param>
        /// <param name="offset">Row item's offset position</param>
        protected override void FillItemBackground(Graphics gr, Point offset)
        {
            // For this style the item background is the rectangle itself, so DrawInDesigner draws
            // it twice.
            DrawRectangle(gr, offset);
        }

        /// <summary>
        /// Draws the rectangle
        /// </summary>
        /// <param name="gr">Graphics</param>
        /// <param name="anOffset">Row item's offset position</param>
        private void DrawRectangle(Graphics gr, Point anOffset)
        {
            // The gradient path ignores FillColor and uses the scaled radius as its corner size.
            if (this._useGradient)
            {
                DrawRoundedRect(gr, new System.Drawing.Rectangle(this.Bounds.X + anOffset.X, this.Bounds.Y + anOffset.Y, this.Bounds.Width, this.Bounds.Height), GradientBackground, RectangleBorderColor, _radius * HardwareParameters.ScaleFactor.ScaleDimensions.Height);
                return;
            }
            // The branch tests the stored _radius, unscaled. With a radius of zero, a transparent
            // fill or border color is simply skipped.
            if (_radius == 0)
            {   
                if(this.FillColor != Color.Transparent)             
                using (SolidBrush aSolidBrush = new SolidBrush(FillColor))
                {
                    gr.FillRectangle(aSolidBrush, new System.Drawing.Rectangle(this.Bounds.X + anOffset.X, this.Bounds.Y + anOffset.Y, this.Bounds.Width, this.Bounds.Height));
                }
                if (this.RectangleBorderColor != Color.Transparent)             
                using (Pen aPen = new Pen(RectangleBorderColor))
                {
                    gr.DrawRectangle(aPen, new System.Drawing.Rectangle(this.Bounds.X + anOffset.X, this.Bounds.Y + anOffset.Y, this.Bounds.Width, this.Bounds.Height));
                }
            }
            else
            {
                // The size passed on is the diameter. Example: a scale of 2 and _radius 6 give 2 *
                // 12 = 24 px.
                int radius = 2 * (int)(HardwareParameters.ScaleFactor.ScaleDimensions.Height * _radius);
                if (FillColor.Equals(Color.Transparent))
                {
                    // The global DisableGdiPlus setting is forced on only for this call and
                    // restored afterwards. Nothing restores it if the helper throws.
                    bool oldLevel = EvreRex.Common.Environment.WinCESettings.DisableGdiPlus;
                    EvreRex.Common.Environment.WinCESettings.DisableGdiPlus = true;
                    this._drawingHelper.DrawRoundedRect(gr, new System.Drawing.Rectangle(this.Bounds.X + anOffset.X, this.Bounds.Y + anOffset.Y, this.Bounds.Width, this.Bounds.Height), radius, RectangleBorderColor, 1);
                    EvreRex.Common.Environment.WinCESettings.DisableGdiPlus = oldLevel;
                    return;
                }
                using (Pen aPen = new Pen(RectangleBorderColor))
                {
                    DrawRoundedRect(gr, aPen, FillColor, new System.Drawing.Rectangle(this.Bounds.X + anOffset.X, this.Bounds.Y + anOffset.Y, this.Bounds.Width, this.Bounds.Height), new Size(radius, radius));
                }
            }
        }

        /// <summary>
        /// Draws a rounded rect
        /// </summary>       
        /// <param name="gr">graphics used to draw</param>        
        /// <param name="aPen">Pen used to draw the perimeter</param>                
        /// <param name="aColor">Color of the rect</param>                
        /// <param name="rect">rectangle</param>        
        /// <param name="radius">Size of the perimeter to draw</param>        
        private void DrawRoundedRect(Graphics gr, Pen aPen, Color aColor, Rectangle rect, Size radius)
        {
            // The polygon covers the space inside the four corner ellipses. Its top and left edges
            // sit one pixel in, so the fill does not cover the border line already drawn there.
            Point[] points = new Point[8];
            // draw the sides.
            points[0].X = rect.Left + (radius.Width / 2);
            points[0].Y = rect.Top + 1;

            points[1].X = rect.Right - (radius.Width / 2);
            points[1].Y = rect.Top + 1;

            points[2].X = rect.Right;
            points[2].Y = rect.Top + (radius.Height / 2);

            points[3].X = rect.Right;
            points[3].Y = rect.Bottom - (radius.Height / 2);

            points[4].X = rect.Right - (radius.Width / 2);
            points[4].Y = rect.Bottom;

            points[5].X = rect.Left + (radius.Width / 2);
            points[5].Y = rect.Bottom;

            points[6].X = rect.Left + 1;
            points[6].Y = rect.Bottom - (radius.Height / 2);

            points[7].X = rect.Left + 1;
            points[7].Y = rect.Top + (radius.Height / 2);

            Brush aBrush = new SolidBrush(aColor);

            // Each side is drawn before its corner ellipse is filled and outlined. The final
            // polygon fill covers the inner ellipse outlines, leaving the outer arcs visible as
            // rounded corners.
            gr.DrawLine(aPen, rect.Left + radius.Width / 2, rect.Top, rect.Right - radius.Width / 2, rect.Top);
            gr.FillEllipse(aBrush, rect.Right - radius.Width, rect.Top, radius.Width, radius.Height);
            gr.DrawEllipse(aPen, rect.Right - radius.Width, rect.Top, radius.Width, radius.Height);

            gr.DrawLine(aPen, rect.Right, rect.Top + radius.Height / 2, rect.Right, rect.Bottom - radius.Height / 2);
            gr.FillEllipse(aBrush, rect.Right - radius.Width, rect.Bottom - radius.Height, radius.Width, radius.Height);
            gr.DrawEllipse(aPen, rect.Right - radius.Width, rect.Bottom - radius.Height, radius.Width, radius.Height);

            gr.DrawLine(aPen, rect.Right - radius.Width / 2, rect.Bottom, rect.Left + radius.Width / 2, rect.Bottom);
            gr.FillEllipse(aBrush, rect.Left, rect.Bottom - radius.Height, radius.Width, radius.Height);
            gr.DrawEllipse(aPen, rect.Left, rect.Bottom - radius.Height, radius.Width, radius.Height);

            gr.DrawLine(aPen, rect.Left, rect.Bottom - radius.Height / 2, rect.Left, rect.Top + radius.Height / 2);
            gr.FillEllipse(aBrush, rect.Left, rect.Top, radius.Width, radius.Height);
            gr.DrawEllipse(aPen, rect.Left, rect.Top, radius.Width, radius.Height);
            gr.FillPolygon(aBrush, points);
            aBrush.Dispose();
        }

        /// <summary>
        /// Draws a rounded rect
        /// </summary>
        /// <param name="gr">graphics to use</param>
        /// <param name="r">rectangle</param>
        /// <param name="ink">colors for the rectangle</param>
        /// <param name="borderColor">color of the border</param>
        /// <param name="radius">size of the perimeter of the rectangle</param>
        private void DrawRoundedRect(Graphics gr, Rectangle r, EvreRex.Common.Drawing.InkColor ink, Color borderColor, float radius)
        {
            // The bitmap is cached at the size of the first rectangle drawn. Later draws of
            // another size stretch it until a property change discards it.
            if (_bitmapRect == null)
            {
                _bitmapRect = new Bitmap(r.Width, r.Height, PixelFormat.Format24bppRgb);
                // The ImageAttributes is replaced on every rebuild without disposing the old one.
                // It keys out Magenta, so a gradient that contains pure Magenta is shown as a
                // hole.
                this._imageAttributes = new ImageAttributes();
                _imageAttributes.SetColorKey(KTransparentColor, KTransparentColor);
                using (Graphics aGraphics = Graphics.FromImage(_bitmapRect))
                {
                    // The drawing rectangle is one pixel smaller so that the border stays inside
                    // the bitmap.
                    Rectangle rc = new System.Drawing.Rectangle(0, 0, r.Width - 1, r.Height - 1);
                    aGraphics.Clear(KTransparentColor);
                    //draw
                    this._drawingHelper.SetSmoothingMode(Common.Drawing.SmoothingMode.Default);
                    this._drawingHelper.FillRoundedRect(aGraphics, rc, radius, ink, borderColor, 1, Common.Drawing.GradientFillDirection.Downwards);
                }
            }
            gr.DrawImage(this._bitmapRect, r, 0, 0, _bitmapRect.Width, _bitmapRect.Height, GraphicsUnit.Pixel, this._imageAttributes);
        }

        #endregion

        #region Clone

        /// <summary>
        /// Makes a copy of this object
        /// </summary>
        /// <returns>Object with clone</returns>
        public override object Clone()
        {
            return new ItemStyleRectangle(this);
        }

        #endregion

        #region Dispose

        /// <summary>
        /// The bitmap, helper and attributes are released whatever the value of bDisposing, and the
        /// method runs only once before handing off to the base class.
        /// </summary>
        protected override void Dispose(bool bDisposing)
        {
            if (!this._isDisposed)
            {                
                if (this._bitmapRect != null)
                {
                    this._bitmapRect.Dispose();
                    this._bitmapRect = null;
                }
                if (this._drawingHelper != null)
                {
                    this._drawingHelper.Dispose();
                    this._drawingHelper = null;
                }
                if (this._imageAttributes != null)
                {
                    this._imageAttributes.Dispose();
                    this._imageAttributes = null;
                }

                //Unsubscribe events
                if (this._gradientBackground != null)
                {
                    this._gradientBackground.PropertyChanged -= new System.ComponentModel.PropertyChangedEventHandler(_gradientBackground_PropertyChanged);
                }

                this._isDisposed = true;
            }
            base.Dispose(bDisposing);
        }

        #endregion
    }
}
