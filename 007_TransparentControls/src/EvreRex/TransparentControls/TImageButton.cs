using System;
using System.Drawing;
using System.Windows.Forms;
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
    public class TImageButton : DoubleBufferingControl
    {
        public TImageButton()
        {
            SetStyle(ControlStyles.SupportsTransparentBackColor, true);
            // Click is raised from OnMouseUp, so the framework's own click would double it.
            SetStyle(ControlStyles.StandardClick, false);
        }

        /// <summary>
        /// True from a left-button press on the button until the button is released.
        /// </summary>
        bool pressed;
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
            set
            {
                if (stretchImage != value)
                {
                    stretchImage = value;
                    RedrawForeground();
                }
            }
        }

        Alignment imageAlignment = Alignment.MiddleCenter;
        /// <summary>
        /// Where an unstretched image sits in the button.
        /// </summary>
        public Alignment ImageAlignment
        {
            get { return imageAlignment; }
            set
            {
                if (imageAlignment != value)
                {
                    imageAlignment = value;
                    RedrawForeground();
                }
            }
        }

        protected virtual bool ShouldSerializeImageAlignment()
        {
            return this.ImageAlignment != Alignment.MiddleCenter;
        }

        Alignment textAlignment = Alignment.MiddleCenter;
        /// <summary>
        /// Where the text sits in the button.
        /// </summary>
        public Alignment TextAlignment
        {
            get { return textAlignment; }
            set
            {
                if (textAlignment != value)
                {
                    textAlignment = value;
                    RedrawForeground();
                }
            }
        }

        protected virtual bool ShouldSerializeTextAlignment()
        {
            return this.TextAlignment != Alignment.MiddleCenter;
        }

        protected override void DrawBackGround(Graphics gxBack)
        {
            if (BackColor.A == 0)
                return;
            using (SolidBrush brush = new SolidBrush(BackColor))
            {
                gxBack.FillRectangle(brush, 0, 0, Width, Height);
            }
        }

        protected override void Draw(Graphics gxOff)
        {
            PngImage image = pressed && imagePressed != null ? imagePressed : imageNormal;
            if (image != null)
            {
                Rectangle client = new Rectangle(0, 0, Width, Height);
                image.Draw(gxOff, StretchImage ? client : ControlLayout.Align(client, image.Size, ImageAlignment));
            }
            TextWrapper.DrawText(gxOff, new Rectangle(0, 0, Width, Height), Text, Font,
                Enabled ? ForeColor : SystemColors.GrayText, TextAlignment);
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            if (e.Button == MouseButtons.Left && Enabled)
            {
                pressed = true;
                RedrawForeground();
            }
            base.OnMouseDown(e);
        }

        /// <summary>
        /// Click follows only a press that ends inside the button.
        /// </summary>
        protected override void OnMouseUp(MouseEventArgs e)
        {
            bool click = pressed && ClientRectangle.Contains(e.X, e.Y);
            if (pressed)
            {
                pressed = false;
                RedrawForeground();
            }
            base.OnMouseUp(e);
            if (click)
                OnClick(EventArgs.Empty);
        }

        protected override void OnTextChanged(EventArgs e)
        {
            base.OnTextChanged(e);
            RedrawForeground();
        }

        protected override void OnFontChanged(EventArgs e)
        {
            base.OnFontChanged(e);
            RedrawForeground();
        }

        protected override void OnEnabledChanged(EventArgs e)
        {
            base.OnEnabledChanged(e);
            RedrawForeground();
        }

        protected override void OnBackColorChanged(EventArgs e)
        {
            base.OnBackColorChanged(e);
            RedrawBackground();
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
