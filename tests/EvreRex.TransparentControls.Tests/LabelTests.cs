using System.Drawing;
using EvreRex.Common.Layout;
using Xunit;

namespace EvreRex.TransparentControls.Tests
{
    public class LabelTests
    {
        private static TLabel Label(Alignment alignment)
        {
            TLabel label = new TLabel();
            label.Size = new Size(200, 120);
            label.BackColor = Color.Transparent;
            label.ForeColor = Color.Black;
            label.Font = new Font(FontFamily.GenericSansSerif, 12);
            label.MarginLeftRight = 0;
            label.MarginTopBottom = 0;
            label.TextAlignment = alignment;
            label.Text = "Use a USB keyboard to enter a number in the text boxes";
            UI.Panel(label);
            return label;
        }

        /// <summary>
        /// The box around the dark pixels.
        /// </summary>
        private static Rectangle Ink(Bitmap look)
        {
            int left = look.Width, top = look.Height, right = -1, bottom = -1;
            for (int x = 0; x < look.Width; x++)
                for (int y = 0; y < look.Height; y++)
                    if (look.GetPixel(x, y).GetBrightness() < 0.3f)
                    {
                        left = System.Math.Min(left, x); right = System.Math.Max(right, x);
                        top = System.Math.Min(top, y); bottom = System.Math.Max(bottom, y);
                    }
            return Rectangle.FromLTRB(left, top, right + 1, bottom + 1);
        }

        [Fact]
        public void ALabelWrapsItsTextAndAlignsIt()
        {
            TLabel label = Label(Alignment.BottomRight);
            int lineHeight = label.Font.Height;
            Bitmap look = UI.Paint(label);
            Rectangle ink = Ink(look);

            Assert.True(ink.Height > 2 * lineHeight, "wrapped into three or more lines");
            Assert.True(ink.Right > 190 && ink.Bottom > 110 && ink.Top > 10, ink.ToString());
            Assert.True(UI.Near(look.GetPixel(2, 2), Color.Yellow));

            label.TextAlignment = Alignment.TopLeft;
            ink = Ink(UI.Paint(label));
            Assert.True(ink.Left < 10 && ink.Top < 10 && ink.Bottom < 110, ink.ToString());
        }

        [Fact]
        public void MarginsKeepTheTextAwayFromTheEdges()
        {
            TLabel label = Label(Alignment.TopLeft);
            label.MarginLeftRight = 40;
            label.MarginTopBottom = 30;
            Rectangle ink = Ink(UI.Paint(label));
            Assert.True(ink.Left >= 40 && ink.Top >= 30 && ink.Right <= 160, ink.ToString());
        }

        [Fact]
        public void ABackColorFillsARoundedBoxOverTheParent()
        {
            TLabel label = Label(Alignment.TopLeft);
            label.Text = "";
            label.BackColor = Color.Blue;
            label.BackgroundRadius = 20;
            Bitmap look = UI.Paint(label);
            Assert.True(UI.Near(look.GetPixel(100, 60), Color.Blue));
            Assert.True(UI.Near(look.GetPixel(1, 1), Color.Yellow));
        }
    }
}
