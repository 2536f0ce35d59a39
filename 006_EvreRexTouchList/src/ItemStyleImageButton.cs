using System;
using System.Drawing;
using EvreRex.Common;
using EvreRex.Common.Layout;


namespace EvreRex.TouchList
{
    /// <summary>
    /// This class represents an image button item
    /// </summary>
    public class ItemStyleImageButton : ItemStyle
    {        

        #region Constructor/Destructor

        /// <summary>
        /// Constructor
        /// </summary>
        public ItemStyleImageButton()
            : base()
        {
        }
        
        /// <summary>
        /// Copy constructor
        /// </summary>
        /// <param name="original">The original object being copied</param>
        public ItemStyleImageButton(ItemStyleImageButton original)
            : base(original)
        {
            // Copies the image list reference rather than the images, so the copy and the original
            // draw from the same PngImageList.
            this.DisplayMember = original.DisplayMember;
            this.ImageIndexNormal = original.ImageIndexNormal;
            this.ImageIndexPressed = original.ImageIndexPressed;
            this.StretchImage = original.StretchImage;
            this.ImageList = original.ImageList;
        }

        #endregion
        #region Properties

        private PngImageList _imageList;
        /// <summary>
        /// List of images shown
        /// </summary>
        public PngImageList ImageList
        {
            get
            {
                return _imageList;
            }
            set
            {
                // Compares by reference so that assigning the same list again raises no
                // PropertyChanged.
                if (!object.ReferenceEquals(_imageList, value))
                {
                    _imageList = value;
                    OnPropertyChanged(Utilities.NameOf(() => ImageList));
                }
            }
        }

        /// <summary>
        /// Internal function used in designer
        /// </summary>
        /// <returns></returns>
        protected virtual bool ShouldSerializeImageList()
        {
            // A list with no images is left out of the designer output, the same as a null list.
            return ImageList != null && ImageList.Images.Count > 0;
        }

        /// <summary>
        /// Internal function used in designer
        /// </summary>
        protected virtual void ResetImageList()
        {
            ImageList = null;
        }

        private int _imageIndexNormal = 0;
        /// <summary>
        /// Image shown for item state "Normal"
        /// </summary>
        public int ImageIndexNormal
        {
            get
            {
              return _imageIndexNormal; 
            }
            set
            {               
              if (this._imageIndexNormal != value)              
              {                
                this._imageIndexNormal = value;                
                this.OnPropertyChanged(Utilities.NameOf(()=>ImageIndexNormal));                              
              }
            }
        }
        /// <summary>
        /// Internal function used in designer
        /// </summary>
        /// <returns></returns>
        protected virtual bool ShouldSerializeImageIndexNormal()
        {
            return ImageIndexNormal != 0;
        }
        /// <summary>
        /// Internal function used in designer
        /// </summary>
        protected virtual void ResetImageIndexNormal()
        {
            ImageIndexNormal = 0;
        }
        
        /// <summary>
        /// Defaults to 1, so a new button shows image 0 normally and image 1 when pressed.
        /// </summary>
        private int _imageIndexPressed = 1;
        /// <summary>
        /// Image shown for item state "Pressed"
        /// </summary>
        public int ImageIndexPressed
        {
            get 
            {
                return _imageIndexPressed; 
            }
            set
            {
                if (_imageIndexPressed != value)
                {   
                    _imageIndexPressed = value;
                    OnPropertyChanged(Utilities.NameOf(() => ImageIndexPressed));
                }
            }
        }
        /// <summary>
        /// Internal function used in designer
        /// </summary>
        /// <returns></returns>
        protected virtual bool ShouldSerializeImageIndexPressed()
        {
            // Must match the field initializer and ResetImageIndexPressed; changing one default
            // without the others makes the designer save or drop the wrong value.
            return ImageIndexPressed != 1;
        }
        /// <summary>
        /// Internal function used in designer
        /// </summary>
        protected virtual void ResetImageIndexPressed()
        {
            ImageIndexPressed = 1;
        }
        
        private bool _stretchImage;
        /// <summary>
        /// Defines if the image will be stretched to the bounds of the item template 
        /// </summary>
        public bool StretchImage
        {
            get
            {
              return this._stretchImage; 
            }
            set
            {               
              // Unlike the index setters, this raises PropertyChanged even when the value is
              // unchanged.
              _stretchImage = value;                
              OnPropertyChanged(Utilities.NameOf(() => StretchImage));              
            }
        }
        /// <summary>
        /// Internal function used in designer
        /// </summary>
        /// <returns></returns>
        protected virtual bool ShouldSerializeStretchImage()
        {
            return StretchImage;
        }
        /// <summary>
        /// Internal function used in designer
        /// </summary>
        protected virtual void ResetStretchImage()
        {
            StretchImage = false;
        }
        #endregion        

        #region Methods

        /// <summary>
        /// Internal method for Setting the rectangle of a image depending of the current alignmment
        /// </summary>
        /// <param name="rec">template</param>
        /// <param name="width">image width</param>
        /// <param name="height">Image height</param>
        /// <returns></returns>
        internal virtual Rectangle GetImageDestRect(Rectangle rec, int width, int height)
        {
            Rectangle imageBounds;
            int xOffset = 0;
            int yOffset = 0;
            // Stretching ignores Alignment and the image size and fills the whole item rectangle.
            if (StretchImage)
            {
                imageBounds = new Rectangle(rec.X, rec.Y, rec.Width, rec.Height);
                return imageBounds;
            }
            // Offsets are measured from the top-left corner of rec. An image larger than rec gives
            // negative offsets, so it overhangs to the left or top. Example: rec width 100, image
            // width 40, TopCenter gives xOffset (100 - 40) / 2 = 30.
            switch (Alignment)
            {
                case Alignment.TopCenter:
                    xOffset = (rec.Width - width) / 2;
                    break;
                case Alignment.TopRight:
                    xOffset = rec.Width - width;
                    break;
                case Alignment.MiddleLeft:
                    yOffset = (rec.Height - height) / 2;
                    break;
                case Alignment.MiddleCenter:
                    xOffset = (rec.Width - width) / 2;
                    yOffset = (rec.Height - height) / 2;
                    break;
                case Alignment.MiddleRight:
                    xOffset = rec.Width - width;
                    yOffset = (rec.Height - height) / 2;
                    break;
                case Alignment.BottomLeft:
                    yOffset = rec.Height - height;
                    break;
                case Alignment.BottomCenter:
                    xOffset = (rec.Width - width) / 2;
                    yOffset = rec.Height - height;
                    break;
                case Alignment.BottomRight:
                    xOffset = rec.Width - width;
                    yOffset = rec.Height - height;
                    break;
                case Alignment.TopLeft:
                // TopLeft and any unlisted alignment keep both offsets at zero.
                default:
                    break;
            }
            imageBounds = new Rectangle(rec.X + xOffset, rec.Y + yOffset, width, height);
            return imageBounds;
        }
        /// <summary>
        /// Method used for drawing the item image in the designer
        /// </summary>
        /// <param name="gr">Graphics instance to draw with</param>
        /// <param name="anOffset">Offset for the item</param>
        public override void DrawInDesigner(Graphics gr, Point anOffset)
        {
            // The designer always draws the normal image, never the pressed one.
            int tmpImageIndex = this.ImageIndexNormal;
            // An index of -1 means no image; only the base style is drawn and the background is
            // not filled.
            if (tmpImageIndex == -1)
            {
                base.DrawInDesigner(gr, anOffset);
                return;
            }

            FillItemBackground(gr, anOffset);

            // In the designer the base drawing comes before the image, so the image appears on top
            // of it.
            base.DrawInDesigner(gr, anOffset);

            // An unusable list or index still leaves the background and base drawing in place,
            // with only the image skipped. Negative indices other than -1 are not rejected here.
            if (this.ImageList == null || this.ImageList.IsDisposed || tmpImageIndex >= this.ImageList.Images.Count
                || this.ImageList.Images[tmpImageIndex] == null)
            {
                return;
            }
            Rectangle imageBounds = GetImageDestRect(new Rectangle(this.Bounds.X + anOffset.X, this.Bounds.Y + anOffset.Y, Bounds.Width, Bounds.Height),
                               this.ImageList.Images[tmpImageIndex].Size.Width, this.ImageList.Images[tmpImageIndex].Size.Height);                       
            this.ImageList.Images[tmpImageIndex].Draw(gr, imageBounds);
        }

        /// <summary>
        /// Method that draw the item image in the ItemsListControl
        /// </summary>
        /// <param name="gr">Graphics instance to draw with</param>
        /// <param name="rowItem">Row instance for this item</param>
        /// <param name="anOffset">Offset to draw this item</param>
        /// <param name="pressed">Flag that represents if the item is pressed</param>
        public override void Draw(Graphics gr, RowItem rowItem, Point anOffset, bool pressed)
        {
            // When pressed and ImageIndexPressed is -1, the normal image is used instead, so a
            // button without a pressed picture still shows something.
            int tmpImageIndex = pressed ? this.ImageIndexPressed : this.ImageIndexNormal;
            if(pressed && this.ImageIndexPressed == - 1)
            {
                tmpImageIndex = this.ImageIndexNormal;
            }
            // With no image at all nothing is drawn, not even the background or the base style.
            if (tmpImageIndex == -1)
            {
                return;
            }

            FillItemBackground(gr, anOffset);

            if (this.ImageList == null || this.ImageList.IsDisposed || tmpImageIndex >= this.ImageList.Images.Count
                || this.ImageList.Images[tmpImageIndex] == null)
            {
                return;
            }
              
            Rectangle imageBounds = GetImageDestRect(new Rectangle(this.Bounds.X + anOffset.X, this.Bounds.Y + anOffset.Y, Bounds.Width, Bounds.Height),
                               this.ImageList.Images[tmpImageIndex].Size.Width, this.ImageList.Images[tmpImageIndex].Size.Height);                       
            this.ImageList.Images[tmpImageIndex].Draw(gr, imageBounds);
            // At run time the base drawing comes after the image, the opposite of DrawInDesigner.
            base.Draw(gr, rowItem, anOffset, pressed);
        }

        /// <summary>
        /// Obtains the color of the pixel located at 0,0 of the specified image
        /// </summary>
        /// <returns>The obtained pixel color</returns>
        private Color GetZeroPixelColor(Bitmap img)
        {
            return img.GetPixel(0, 0);
        }
        
        #endregion

        #region Item Events

        /// <summary>
        /// This function is called when the pointer is pressed over this item
        /// </summary>
        public override bool OnMouseDown()
        {
            // Returning true from the pointer and click handlers and false from OnDrag is what
            // makes this style take part in taps but not in drags.
            return true;
        }

        /// <summary>
        /// This function is called when the pointer is released over this item
        /// </summary>
        public override bool OnMouseUp()
        {
            return true;
        }

        /// <summary>
        /// This function is called when the item is clicked
        /// </summary>       
        public override bool OnClick(RowItem rowItem)
        {
            return true;
        }        

        /// <summary>
        /// This function is called when the item is dragged
        /// </summary>        
        public override bool OnDrag()
        {
            return false;
        }

        #endregion

        #region Clone

        /// <summary>
        /// Makes a copy of this object
        /// </summary>
        /// <returns>Object with clone</returns>
        public override object Clone()
        {
            return new ItemStyleImageButton(this);
        }

        #endregion
    }
}
