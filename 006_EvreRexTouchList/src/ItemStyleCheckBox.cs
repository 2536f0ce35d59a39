/*
 * Defines a property-change event argument that also carries an ItemChangeType, and a check-box
 * item style that draws one of two images for a row whose data is a boolean. Draw reads the row's
 * bool to pick ImageIndexChecked or ImageIndexUnChecked from the PngImageList, falls back to a
 * built-in resource image when the list cannot supply that index, and places the image through
 * GetImageDestRect. OnClick flips the same bool, so the next draw shows the other state. Property
 * setters raise PropertyChanged, and the ShouldSerialize/Reset pairs follow the component-model
 * convention for designer defaults. After Dispose, reading ImageList throws, so drawing and
 * cloning need an undisposed instance.
 */
namespace EvreRex.TouchList {
   using System;
   using System.Drawing;
   using System.ComponentModel;
   using smartCore;
   using EvreRex.Common;
   using EvreRex.Common.Layout;

   [Serializable]
   public class ItemStyleChangedEventArgs : PropertyChangedEventArgs {
      ItemChangeType changeType;

      public ItemStyleChangedEventArgs(String sPropertyName, ItemChangeType aType) : base (sPropertyName) {
         this.changeType = aType;
      }
      
      public ItemChangeType ChangeType {
         get { 
            return this.changeType;
         }
      }
   }

   /// <summary>
   /// Renders a check box
   /// </summary>
   public class ItemStyleCheckBox : ItemStyle {
      /// <summary>
      /// Held by reference, so a style built by the copy constructor shares this list with its
      /// source; when it is null, drawing uses the built-in images.
      /// </summary>
      private PngImageList imageList;
      private int imageIndexUnChecked;
      /// <summary>
      /// The default of 1 must stay in step with ShouldSerializeImageIndexChecked and
      /// ResetImageIndexChecked, which both treat 1 as the unchanged value.
      /// </summary>
      private int imageIndexChecked = 1;
      private bool stretchImage;
      /// <summary>
      /// Set once by Dispose and never cleared; from then on the ImageList getter throws.
      /// </summary>
      private bool isDisposed;
      public ItemStyleCheckBox() {
         this.imageIndexChecked = 1;
         this.imageIndexUnChecked = 0;
      }
      /// <summary>
      /// Copies each setting through its property setter, so every copied value that differs from
      /// the default raises PropertyChanged on the new instance. The source's ImageList getter
      /// throws if that source was disposed.
      /// </summary>
      public ItemStyleCheckBox(ItemStyleCheckBox original): base(original) {
         this.DisplayMember = original.DisplayMember;
         this.ImageIndexChecked = original.ImageIndexChecked;         
         this.ImageIndexUnChecked = original.ImageIndexUnChecked;
         this.StretchImage = original.StretchImage;
         this.ImageList = original.ImageList;         
      }

      [Editor("ShareOnCommon.Design.PngImageListEditor, " + Constants.CommonCompactFrameworkDesignDLL, "System.Drawing.Design.UITypeEditor, System.Drawing")]
      public PngImageList ImageList {
         get { 
            // Draw, DrawInDesigner and the copy constructor all read this property, so each of
            // them throws ObjectDisposedException once Dispose has run.
            if (this.isDisposed)
               throw new ObjectDisposedException(Constants.str862264575);
            return this.imageList;
         }
         set {
            // Notifies only when a different list object is assigned; assigning the same list
            // again stays silent.
            if (! Object.ReferenceEquals(this.imageList, value)) {
               this.imageList = value;
               this.OnPropertyChanged(new PropertyChangedEventArgs(Constants.str862264544));
            }
         }
      }

      protected virtual bool ShouldSerializeImageList() {
         // A null list and a list with zero images both count as the default, so neither is
         // written out by the designer.
         return this.ImageList != null && Object.ReferenceEquals(this.ImageList, null) == false && this.ImageList.Images.Count >0 ;
      }

      protected virtual void ResetImageList() {
         this.ImageList = null;
      }

#region ImageIndexUnChecked
      /// <summary>
      /// Index to image from ImageList to render when IsCheck = false
      /// </summary>
      public int ImageIndexUnChecked {
         get { 
            return this.imageIndexUnChecked;
         }
         set {
            if (this.imageIndexUnChecked != value) {
               this.imageIndexUnChecked = value;
               this.OnPropertyChanged(new PropertyChangedEventArgs(Constants.str862264560));
            }
         }
      }

      protected virtual bool ShouldSerializeImageIndexUnChecked() {
         // Zero is the default unchecked index, so only other values are serialized.
         return this.ImageIndexUnChecked != 0;
      }

      protected virtual void ResetImageIndexUnChecked() {
         this.ImageIndexUnChecked = 0;
      }

#endregion
      
#region ImageIndexChecked
      /// <summary>
      /// Index to image from ImageList to render when IsCheck = true
      /// </summary>
      public int ImageIndexChecked {
         get { 
            return this.imageIndexChecked;
         }
         set {
            if (this.imageIndexChecked != value) {
               this.imageIndexChecked = value;
               this.OnPropertyChanged(new PropertyChangedEventArgs(Constants.str862264526));
            }
         }
      }

      protected virtual bool ShouldSerializeImageIndexChecked() {
         // Mirrors the field initializer: only a checked index other than 1 is serialized.
         return this.imageIndexChecked != 1;
      }

      protected virtual void ResetImageIndexChecked() {
         this.ImageIndexChecked = 1;
      }

#endregion

#region StretchImage

      public bool StretchImage {
         get { 
            return this.stretchImage;
         }
         set { 
            // Unlike the index setters, this one raises PropertyChanged on every assignment, even
            // when the value stays the same.
            this.stretchImage = value;
            this.OnPropertyChanged(new PropertyChangedEventArgs(Constants.str862264502));
         }
      }

      protected virtual bool ShouldSerializeStretchImage() {
         return this.StretchImage;
      }

      protected virtual void ResetStretchImage() {
         this.StretchImage = false;
      }

#endregion StretchImage
      #region Method
      /// <summary>
      /// Returns where an image of the given size goes inside bounds. With StretchImage the image
      /// fills bounds. Otherwise it keeps its own size and is offset by Alignment. Example: bounds
      /// (10,20,100,40), a 16x16 image and MiddleCenter give x=(100-16)/2=42 and y=(40-16)/2=12, so
      /// the result is (52,32,16,16).
      /// </summary>
      internal virtual Rectangle GetImageDestRect(Rectangle bounds, int width, int height) {
         Rectangle r;
         int x = 0;
         int y = 0;
         
         if (this.StretchImage) {
            r = new Rectangle(bounds.X, bounds.Y, bounds.Width, bounds.Height);
            return r;
         }
         // Offsets are relative to the bounds' origin, and integer division rounds toward zero. An
         // image larger than the bounds gets a negative offset, so it sticks out on the left or
         // top. Alignment values not listed here leave both offsets 0, as TopLeft does.
         switch (this.Alignment) {
            case EvreRex.Common.Layout.Alignment.TopCenter:
               x = (bounds.Width - width)/2;
               break;
            case EvreRex.Common.Layout.Alignment.TopRight:
               x = bounds.Width - width;
               break;
            case EvreRex.Common.Layout.Alignment.MiddleLeft:
               y = (bounds.Height - height) / 2;
               break;
            case EvreRex.Common.Layout.Alignment.MiddleCenter:
               x = (bounds.Width - width)/2;
               y = (bounds.Height - height) / 2;
               break;
            case EvreRex.Common.Layout.Alignment.MiddleRight:
               x = bounds.Width - width;
               y = (bounds.Height - height) / 2;
               break;
            case EvreRex.Common.Layout.Alignment.BottomLeft:
               y = bounds.Height - height;
               break;
            case EvreRex.Common.Layout.Alignment.BottomCenter:
               x = (bounds.Width - width) / 2;
               y = bounds.Height - height;
               break;
            case EvreRex.Common.Layout.Alignment.BottomRight:
               x = bounds.Width - width;
               y = bounds.Height - height;
               break;
            case EvreRex.Common.Layout.Alignment.TopLeft:
               break;
         }
         r = new Rectangle(bounds.X + x, bounds.Y + y, width, height);
         return r;
      }
      #endregion Method
   
      public override void DrawInDesigner(Graphics gr, Point anOffset) {
         // The designer preview always shows the checked image, because there is no row data at
         // design time.
         int index = this.ImageIndexChecked;
         // An index of -1 turns the image off, so only the base drawing is done, with no
         // background fill.
         if (index == -1) {
            base.DrawInDesigner(gr, anOffset);
            return;
         } 
         this.FillItemBackground(gr, anOffset);
         base.DrawInDesigner(gr, anOffset);

         Bitmap img = null;
         // Any index the list cannot supply, or a missing list, switches to the built-in checked
         // bitmap. That bitmap keeps its own size unless StretchImage is on.
         if (index < 0 || this.ImageList == null || index >= this.ImageList.Images.Count || this.ImageList.Images[index] == null) {
            img = EvreRex.TouchList.Properties.Resources._02checked;
            Rectangle rect = this.GetImageDestRect(new Rectangle(this.Bounds.X + anOffset.X, this.Bounds.Y + anOffset.Y, this.Bounds.Width, this.Bounds.Height), img.Size.Width, img.Size.Height);
            // The computed rectangle is the destination area, and the whole bitmap is the source,
            // so alignment takes effect by where the bitmap is placed.
            gr.DrawImage(img, rect, new Rectangle(0, 0, img.Width, img.Height), GraphicsUnit.Pixel);
            return;
         }

         Rectangle rprime = this.GetImageDestRect(new Rectangle(this.Bounds.X + anOffset.X, this.Bounds.Y + anOffset.Y, this.Bounds.Width, this.Bounds.Height), this.ImageList.Images[index].Size.Width, this.ImageList.Images[index].Size.Height);
         this.ImageList.Images[index].Draw(gr, rprime);
      }

      public override void Draw(Graphics gr, RowItem rowItem, Point offset, bool pressed) {
        // Rows without data draw nothing at all, not even the background.
        if (rowItem == null || rowItem.Data == null)
           return;
         // Data must be a boxed bool here; any other type makes the cast throw
         // InvalidCastException.
         int index = (bool)(rowItem.Data)?this.ImageIndexChecked: this.ImageIndexUnChecked;
         
         this.FillItemBackground(gr, offset);
         // render image from ImageList
         PngImage img;
         // The fallback builds a new PngImage from one of two resource names, chosen by the same
         // bool, so the correct state still shows when the list has no image for the index.
         if (index < 0 || this.ImageList == null || index >= this.ImageList.Images.Count || this.ImageList.Images[index] == null) {
            img = new PngImage();
            if ((bool)(rowItem.Data)) {
               img.ImageFromResx = Constants.str862264481;
            }
            else {
               img.ImageFromResx = Constants.str862264498;
            }
         }
         else {
            img = this.ImageList.Images[index];
         }

         Rectangle r = this.GetImageDestRect(new Rectangle(this.Bounds.X + offset.X, this.Bounds.Y + offset.Y, this.Bounds.Width, this.Bounds.Height), img.Size.Width, img.Size.Height);
         img.Draw(gr, r);
         // The base drawing runs after the image, so anything it paints lands on top of the check
         // box image.
         base.Draw(gr, rowItem, offset, pressed);
      }

      private Color GetTransparentColor(Bitmap aBmp) {
         return aBmp.GetPixel(0, 0);
      }

      public override bool OnClick(RowItem rowItem) {
         // Only boolean data is flipped; any other data is left unchanged, but the click is still
         // reported as handled.
         if (rowItem.Data is bool)
            rowItem.Data = !(bool)(rowItem.Data);
         return true;
      }
      
      public override object Clone() {
         return new ItemStyleCheckBox(this);
      } 

      protected override void Dispose(bool bDisposing) {
         // The flag is set before the base disposal, so the ImageList getter rejects reads from
         // that point on.
         this.isDisposed = true;
         base.Dispose(bDisposing);
      }
   }
}
