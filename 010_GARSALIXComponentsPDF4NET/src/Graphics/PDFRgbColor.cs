/*
 * Holds an RGB color as three bytes and exposes it in the device RGB color space. Every
 * constructor chains to the parameterless one, so the color space is set before any channel is
 * stored. Channels are read and written through R, G and B. ToColorComponents and ToString both
 * divide each byte by 255 to give the 0–1 range, and ToRgbColor hands back the same instance
 * instead of a copy.
 */
namespace GARSALIX.Components.PDF4NET.Graphics
{
    using GARSALIX.Components.PDF4NET;
    using GARSALIX.Components.PDF4NET.Graphics.ColorSpaces;
    using System.Drawing;
    using System.Globalization;

    public class PDFRgbColor : PDFDeviceColor
    {
        private byte r;
        private byte g;
        private byte b;

        /// <summary>
        /// Channels start at 0, so a default instance is black.
        /// </summary>
        public PDFRgbColor() : base(new PDFDeviceColorSpace(PDFDeviceColorSpaceType.DeviceRGB))
        {
        }

        public PDFRgbColor(byte r, byte g, byte b) : this()
        {
            this.r = r;
            this.g = g;
            this.b = b;
        }

        /// <summary>
        /// Only R, G and B are copied, so the alpha of the System.Drawing.Color is dropped.
        /// </summary>
        public PDFRgbColor(System.Drawing.Color color) : this()
        {
            this.r = color.R;
            this.g = color.G;
            this.b = color.B;
        }

        public override object Clone()
        {
            // Equality and hashing look only at the three channels, so the clone equals its
            // source.
            PDFRgbColor color = new PDFRgbColor(this.R, this.G, this.B);
            return color;
        }

        public override bool Equals(object obj)
        {
            PDFRgbColor color = obj as PDFRgbColor;
            if (color == null)
            {
                return false;
            }
            // Only the channels are compared; the color space is not.
            return ((((color.R == this.r) && (color.G == this.g)) && (color.B == this.b)) ? true : false);
        }

        public override int GetHashCode()
        {
            // The channels are packed as r·65536 + g·256 + b, which gives one distinct int per
            // color. For example, (1, 2, 3) gives 66051.
            return ((((this.r << 0x10) + (this.g << 8)) + this.b).GetHashCode());
        }

        internal override double[] ToColorComponents()
        {
            // For example, r = 255 gives 1.0 and r = 51 gives 0.2.
            return new double[] { ((double) this.r) / 255.0, ((double) this.g) / 255.0, ((double) this.b) / 255.0 };
        }

        internal override PDFRgbColor ToRgbColor()
        {
            // Because this instance itself is returned, later changes to R, G or B show through
            // the result.
            return this;
        }

        public override string ToString()
        {
            // The invariant culture keeps the decimal separator a '.', and up to eight decimals
            // are printed with trailing zeros trimmed. For example, (255, 0, 128) prints "1 0
            // 0.50196078".
            return string.Format(CultureInfo.InvariantCulture, "{0:0.########} {1:0.########} {2:0.########}", new object[] { ((double) this.r) / 255.0, ((double) this.g) / 255.0, ((double) this.b) / 255.0 });
        }

        /// <summary>
        /// The setters change the instance in place. Because GetHashCode depends on the channels,
        /// changing one while the color is a hash key means it is no longer found under its old
        /// hash.
        /// </summary>
        public byte B
        {
            get
            {
                return this.b;
            }
            set
            {
                this.b = value;
            }
        }

        public byte G
        {
            get
            {
                return this.g;
            }
            set
            {
                this.g = value;
            }
        }

        public byte R
        {
            get
            {
                return this.r;
            }
            set
            {
                this.r = value;
            }
        }
    }
}
