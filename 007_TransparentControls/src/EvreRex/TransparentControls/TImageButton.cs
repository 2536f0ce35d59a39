using System.Drawing;
using EvreRex.Common;
using EvreRex.Common.Layout;
using EvreRex.Common.TextRenderer;

namespace EvreRex.TransparentControls
{
    /// <summary>
    /// Button drawn as a PNG image over its parent's background, with an optional text. While it
    /// is pressed it shows ImageFilePressed (or the normal image when none is set), and it raises
    /// Click when a press ends inside the button.
    /// </summary>
    public class TImageButton : TControlBase
    {
        public TImageButton() : base(Alignment.MiddleCenter)
        {
        }

        PngImage imageNormal;
        PngImage imagePressed;

        /// <summary>
        /// Loads a PNG by file name; an empty name gives no image. The old image is released.
        /// </summary>
        static PngImage LoadImage(PngImage old, string fileName)
        {
            if (old != null)
                old.Dispose();
            if (string.IsNullOrEmpty(fileName))
                return null;
            PngImage image = new PngImage();
            image.ImageFromFile = fileName;
            return image;
        }

        /// <summary>
        /// File name of the image shown at rest, looked up in the program's folder.
        /// </summary>
        public string ImageFileNormal
        {
            get { return imageNormal == null ? string.Empty : imageNormal.ImageFromFile; }
            set
            {
                imageNormal = LoadImage(imageNormal, value);
                RedrawForeground();
            }
        }

        /// <summary>
        /// File name of the image shown while the button is pressed.
        /// </summary>
        public string ImageFilePressed
        {
            get { return imagePressed == null ? string.Empty : imagePressed.ImageFromFile; }
            set
            {
                imagePressed = LoadImage(imagePressed, value);
                RedrawForeground();
            }
        }

        bool stretchImage;
        /// <summary>
        /// True draws the image over the whole button; false draws it at its own size, placed by
        /// ImageAlignment.
        /// </summary>
        public bool StretchImage
        {
            get { return stretchImage; }
            set { SetAndRedraw(ref stretchImage, value); }
        }

        Alignment imageAlignment = Alignment.MiddleCenter;
        /// <summary>
        /// Where an unstretched image sits in the button.
        /// </summary>
        public Alignment ImageAlignment
        {
            get { return imageAlignment; }
            set { SetAndRedraw(ref imageAlignment, value); }
        }

        protected virtual bool ShouldSerializeImageAlignment()
        {
            return this.ImageAlignment != Alignment.MiddleCenter;
        }

        protected override void Draw(Graphics gxOff)
        {
            PngImage image = Pressed && imagePressed != null ? imagePressed : imageNormal;
            Rectangle client = new Rectangle(0, 0, Width, Height);
            if (image != null)
            {
                image.Draw(gxOff, StretchImage ? client : Align(client, image.Size, ImageAlignment));
            }
            TextWrapper.DrawText(gxOff, client, Text, Font, TextColor, TextAlignment);
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                imageNormal = LoadImage(imageNormal, null);
                imagePressed = LoadImage(imagePressed, null);
            }
            base.Dispose(disposing);
        }
    }
}
