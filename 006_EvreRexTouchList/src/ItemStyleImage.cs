/*
 * Defines an item style that draws one image from a PngImageList into an item's bounds, either
 * stretched to fill them or placed by Alignment. At run time Draw takes the index from the row's
 * data when that data is numeric, otherwise from ImageIndex, and sizes the destination through
 * GetImageDestRect. In the designer, DrawInDesigner draws the ImageIndex image or, when none is
 * available, a built-in placeholder bitmap chosen by the item's width. The copy constructor and
 * Clone produce a new style that shares the same image list.
 */
namespace EvreRex.TouchList {
   using System;
   using System.Drawing;
   using System.ComponentModel;
   using EvreRex.Common;
   using EvreRex.Common.Layout;
   using smartCore;

   /// <summary>
   /// ItemStyleImage   
   /// </summary>
   /// <remarks>
   ///   <para>Renders images</para>
   /// </remarks>
   [Serializable]
   [DesignTimeVisible(true)]
   public class ItemStyleImage : ItemStyle {
      private bool stretchImage;
      private PngImageList imageList;
      /// <summary>
      /// -1 means no image: Draw returns with nothing painted, and the value is left out of
      /// serialization.
      /// </summary>
      private int imageIndex = -1;

      /// <summary>
      /// Initializes a new instance of the <see cref="ItemStyleImage"/> class.
      /// </summary>
      public ItemStyleImage() {
         this.imageList = null;
      }

      /// <summary>
      /// ImageList is copied by reference, so the clone and its source draw from the same list.
      /// </summary>
      public ItemStyleImage(ItemStyleImage original) : base(original) {
         this.DisplayMember = original.DisplayMember;
         this.ImageIndex = original.ImageIndex;
         this.ImageList = original.ImageList;
         this.StretchImage = original.StretchImage;
      }



      [Editor(Constants.str862264590, Constants.str862264606)]
      [DefaultValue(null)]
      public PngImageList ImageList {
         get { 
            return this.imageList;
         }
         set {
            if (! Object.ReferenceEquals(this.imageList, value)) {
               this.imageList = value;
               this.OnPropertyChanged(new PropertyChangedEventArgs(Constants.str862264544));
            }
         }
      }

      protected virtual bool ShouldSerializeImageList() {
         // Unlike the check-box style, a list with no images is still serialized as long as it is
         // not null.
         return this.ImageList != null && Object.ReferenceEquals(this.ImageList, null) == false;
      }

      protected virtual void ResetImageList() {
         this.ImageList = null;
      }

      public int ImageIndex {
         get { 
            return this.imageIndex;
         }
         set {
            if (this.imageIndex != value) {
               // This setter only stores the value and raises no PropertyChanged, unlike ImageList
               // and StretchImage.
               this.imageIndex = value;
            }
         }
      }

      protected virtual bool ShouldSerializeImageIndex() {
         return this.ImageIndex != -1;
      }

      protected virtual void ResetImageIndex() {
         this.ImageIndex = -1;
      }

      public bool StretchImage {
         get { 
            return this.stretchImage;
         }
         set {
            if (this.stretchImage != value) {
               this.stretchImage = value;
               this.OnPropertyChanged(new PropertyChangedEventArgs(Constants.str862264502));
            }
         }
      }

      protected virtual bool ShouldSerializeStretchImage() {
         return this.StretchImage;
      }

      protected virtual void ResetStretchImage() {
         this.StretchImage = false;
      }

      /// <summary>
      /// Works like the check-box style's placement. Example: bounds (0,0,64,48), a 32x32 image and
      /// BottomRight give x=64-32=32 and y=48-32=16, so the result is (32,16,32,32). With
      /// StretchImage, bounds are returned unchanged.
      /// </summary>
      internal virtual Rectangle GetImageDestRect(Rectangle bounds, int width, int height) {
         Rectangle r;
         int x = 0;
         int y = 0;
         
         if (this.StretchImage) {
            r = new Rectangle(bounds.X, bounds.Y, bounds.Width, bounds.Height);
            return r;
         }
         switch (this.Alignment) {
            case Alignment.TopCenter:
               x = (bounds.Width - width)/2;
               break;
            case Alignment.TopRight:
               x = bounds.Width - width;
               break;
            case Alignment.MiddleLeft:
               y = (bounds.Height - height) / 2;
               break;
            case Alignment.MiddleCenter:
               x = (bounds.Width - width)/2;
               y = (bounds.Height - height) / 2;
               break;
            case Alignment.MiddleRight:
               x = bounds.Width - width;
               y = (bounds.Height - height) / 2;
               break;
            case Alignment.BottomLeft:
               y = bounds.Height - height;
               break;
            case Alignment.BottomCenter:
               x = (bounds.Width - width) / 2;
               y = bounds.Height - height;
               break;
            case Alignment.BottomRight:
               x = bounds.Width - width;
               y = bounds.Height - height;
               break;
            case Alignment.TopLeft:
               break;
         }
         r = new Rectangle(bounds.X + x, bounds.Y + y, width, height);
         return r;
      }
      public override void DrawInDesigner(Graphics gr, Point anOffset) {
         this.FillItemBackground(gr, anOffset);
         base.DrawInDesigner(gr, anOffset);
         
         // Only a non-negative index within the list's count draws a list image; every other case
         // shows the placeholder.
         if (this.ImageList != null && this.ImageIndex >=0 && this.ImageIndex < this.ImageList.Images.Count) {
            Rectangle r = this.GetImageDestRect(new Rectangle(this.Bounds.X + anOffset.X, this.Bounds.Y + anOffset.Y, this.Bounds.Width, this.Bounds.Height), this.ImageList.Images[this.ImageIndex].Size.Width, this.ImageList.Images[this.ImageIndex].Size.Height);
            this.ImageList.Images[this.ImageIndex].Draw(gr, r);
         }
         else {
            Bitmap aBitmap;
            int width;
            int height;
            Rectangle dest;
            Rectangle src;
            // Items narrower than 32 pixels get the small placeholder, and wider ones get the
            // large one.
            if (this.Bounds.Width < 32)
               aBitmap = EvreRex.TouchList.Properties.Resources.picture16;
            else
               aBitmap = EvreRex.TouchList.Properties.Resources.picture32;

            if (aBitmap != null) {
               width = aBitmap.Size.Width;
               height = aBitmap.Size.Height;
               dest = this.GetImageDestRect(new Rectangle(this.Bounds.X + anOffset.X, this.Bounds.Y + anOffset.Y, this.Bounds.Width, this.Bounds.Height), width, height);
               src = new Rectangle(0, 0, aBitmap.Width, aBitmap.Height);
               // The whole bitmap is the source and the computed rectangle is the destination, so
               // the bitmap is drawn at its own size unless StretchImage scales it to the bounds.
               gr.DrawImage(aBitmap, dest, src, GraphicsUnit.Pixel);
            }
         }
      }

      public override void Draw(Graphics gr, RowItem rowItem, Point anOffset, bool pressed) {
         // Numeric data chooses the image of this row only; rows with other data keep the style's
         // ImageIndex. Converting values such as large ulong or decimal can throw an overflow.
         int tmpImageIndex = this.ImageIndex;
         if (rowItem.Data != null && this.IsNumeric(rowItem.Data))
            tmpImageIndex = Convert.ToInt32(rowItem.Data);
         // This check comes before the background fill, so an index of -1 leaves the item
         // completely unpainted.
         if (tmpImageIndex == -1) {
            return;
         }
         this.FillItemBackground(gr, anOffset);
         
         // These exits come after the background fill, so the item shows only its background, and
         // base.Draw is skipped.
         if (this.ImageList == null || this.ImageList.IsDisposed || tmpImageIndex >= this.ImageList.Images.Count || this.ImageList.Images[tmpImageIndex] == null)
            return;

         Rectangle r = this.GetImageDestRect(new Rectangle(this.Bounds.X + anOffset.X, this.Bounds.Y + anOffset.Y, this.Bounds.Width, this.Bounds.Height), this.ImageList.Images[tmpImageIndex].Size.Width, this.ImageList.Images[tmpImageIndex].Size.Height);

         this.ImageList.Images[tmpImageIndex].Draw(gr, r);
   
         // The base drawing runs only when an image was drawn, and it paints over that image.
         base.Draw(gr, rowItem, anOffset, pressed);
      }

      private Color GetTransparentColor(Bitmap aBmp) {
         return aBmp.GetPixel(0, 0);
      }

      private bool IsNumeric(Object value) {
         // Covers the eleven built-in numeric types; char, bool and numeric strings do not count,
         // so they leave ImageIndex in force.
         bool flag = value is sbyte || value is Byte || value is short || value is ushort ||
            value is int || value is uint || value is long || value is ulong ||
            value is float || value is double || value is decimal;
         return flag;
      }

      protected bool IsDesignMode {
         get {
            // Reports true on every platform except Windows CE, treating a desktop run as design
            // time.
            return !(Environment.OSVersion.Platform == PlatformID.WinCE);
         }
      }
      public override object Clone() {
         return new ItemStyleImage(this);
      }
   }
}
