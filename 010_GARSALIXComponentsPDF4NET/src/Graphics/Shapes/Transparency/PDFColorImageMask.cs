/*
 * Describes a colour-key mask: image samples that fall within the range from the start colour to
 * the end colour are masked out. ToPDFObject gives PDFImage an array that it stores under /Mask.
 */
namespace GARSALIX.Components.PDF4NET.Graphics.Shapes.Transparency
{
    using GARSALIX.Components.PDF4NET.Cos;

    public sealed class PDFColorImageMask : PDFBaseImageMask
    {
        private PDFColor startColor;
        private PDFColor endColor;

        public PDFColorImageMask()
        {
        }

        public PDFColorImageMask(PDFColor startColor, PDFColor endColor)
        {
            this.startColor = startColor;
            this.endColor = endColor;
        }

        public PDFColor StartColor
        {
            get { return startColor; }
            set { startColor = value; }
        }

        public PDFColor EndColor
        {
            get { return endColor; }
            set { endColor = value; }
        }

        internal override PDFObject ToPDFObject()
        {
            PDFArray maskArray = null;
            // If either colour is null the method returns null, and PDFImage then writes no /Mask
            // entry.
            if ((this.startColor != null) && (this.endColor != null))
            {
                double[] startComponent = startColor.ToColorComponents();
                // Three components are scaled from 0..1 to 0..255 with rounding: 0.5 gives 127.5 +
                // 0.5 = 128, and 0.2 gives 51. Other component counts are passed through unscaled.
                if (startComponent.Length == 3)
                {
                    startComponent = new double[3] { (int)((startComponent[0] * 255.0) + 0.5), (int)((startComponent[1] * 255.0) + 0.5), (int)((startComponent[2] * 255.0) + 0.5) };
                }

                maskArray = new PDFArray();
                double[] endComponent = endColor.ToColorComponents();
                if (endComponent.Length == 3)
                {
                    endComponent = new double[3] { (int)((endComponent[0] * 255.0) + 0.5), (int)((endComponent[1] * 255.0) + 0.5), (int)((endComponent[2] * 255.0) + 0.5) };
                }

                // The array holds the range of each component, start then end, for example
                // [10 200 20 210 30 220].
                for (int index = 0; index < endComponent.Length; index++)
                {
                    // The loop runs over the end colour's component count, so both colours should
                    // have the same number of components.
                    maskArray.Add(new PDFNumber(startComponent[index]));
                    maskArray.Add(new PDFNumber(endComponent[index]));
                }
            }
            return maskArray;
        }
    }
}
