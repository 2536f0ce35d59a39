using System;
using System.Drawing;
using EvreRex.Common;
using EvreRex.Common.Drawing;
using EvreRex.Common.Layout;
using EvreRex.Common.TextRenderer;

namespace EvreRex.ToolBar
{
    /// <summary>
    /// Paints the tools of one ToolBar paint: the cursor behind a tool, then the tool's image and
    /// text in its slot. It scales the bar's images to the DPI once per paint and keeps them.
    /// </summary>
    internal class Drawing
    {
        private SizeF m_dpiScale;
        private bool m_autoScaleImages;
        private bool m_smallDpi;
        private PngImageCollection m_images;

        /// <summary>
        /// Initializes the painter for the given DPI scale. With autoScaleImages the images are
        /// zoomed by the vertical scale, except on the small desktop screens (smallDpi), which
        /// show them at their own size.
        /// </summary>
        internal Drawing(SizeF dpiScale, bool autoScaleImages, bool smallDpi)
        {
            m_dpiScale = dpiScale;
            m_autoScaleImages = autoScaleImages;
            m_smallDpi = smallDpi;
        }

        /// <summary>
        /// Zooms every image of the collection to the scale this paint uses, and keeps the
        /// collection for DrawPngImage.
        /// </summary>
        internal void ScaleImageCollection(PngImageCollection images)
        {
            m_images = images;
            float zoom = (m_autoScaleImages && !m_smallDpi) ? m_dpiScale.Height : 1f;
            foreach (PngImage image in images)
            {
                if (image.ZoomFactor != zoom)
                {
                    image.ZoomFactor = zoom;
                }
            }
        }

        /// <summary>
        /// Draws the cursor in the tool's slot, inset by the cursor's margins: a rounded box filled
        /// with the cursor's gradient (or its solid colour) and outlined with its border colour.
        /// </summary>
        internal void DrawImageWithCursor(Graphics g, DrawingHelper helper, Rectangle rect, CursorSettings cursor, GradientFillDirection direction)
        {
            Rectangle area = Deflate(rect, cursor.Margins);
            if (area.Width <= 0 || area.Height <= 0)
            {
                return;
            }
            if (cursor.UseGradient)
            {
                helper.FillRoundedRect(g, area, cursor.Radius, cursor.CursorBackground, cursor.BorderColor, 1F, direction);
                return;
            }
            if (cursor.BackColor != Color.Transparent && cursor.BackColor != Color.Empty)
            {
                helper.FillRoundedRect(g, area, cursor.Radius, new InkColor(cursor.BackColor, Color.Empty, Color.Empty, cursor.BackColor),
                    Color.Transparent, 1F, direction);
            }
            if (cursor.BorderColor != Color.Transparent && cursor.BorderColor != Color.Empty)
            {
                helper.DrawRoundedRect(g, area, cursor.Radius, cursor.BorderColor, 1F);
            }
        }

        /// <summary>
        /// Draws the image with the given index (if the collection holds it) within the tool's
        /// image margins, then the tool's text within its text margins, in the given font and
        /// colour; a disabled tool's text is grey.
        /// </summary>
        internal void DrawPngImage(Graphics g, Rectangle rect, int imageIndex, Font font, Color color, Tool tool)
        {
            if (m_images != null && imageIndex >= 0 && imageIndex < m_images.Count)
            {
                PngImage image = m_images[imageIndex];
                Size size = image.Size;
                Rectangle area = Deflate(rect, tool.ImageMargins);
                if (size.Width > 0 && size.Height > 0 && area.Width > 0 && area.Height > 0)
                {
                    if (tool.StretchImage)
                    {
                        float scale = Math.Min((float)area.Width / size.Width, (float)area.Height / size.Height);
                        size = new Size((int)(size.Width * scale), (int)(size.Height * scale));
                    }
                    image.Draw(g, Align(area, size, tool.ImageAlignment));
                }
            }
            if (!string.IsNullOrEmpty(tool.Text) && font != null)
            {
                TextWrapper.DrawText(g, Deflate(rect, tool.TextMargins), tool.Text, font,
                    tool.Enabled ? color : Color.Gray, tool.TextAlignment);
            }
        }

        private static Rectangle Deflate(Rectangle rect, Margins margins)
        {
            return new Rectangle(rect.X + margins.Left, rect.Y + margins.Top,
                rect.Width - margins.Left - margins.Right, rect.Height - margins.Top - margins.Bottom);
        }

        /// <summary>
        /// Places a box of the given size in the area. The alignments run from TopLeft (0) to
        /// BottomRight (8) row by row, so the value gives the row and the column.
        /// </summary>
        private static Rectangle Align(Rectangle area, Size size, Alignment alignment)
        {
            int row = (int)alignment / 3, column = (int)alignment % 3;
            return new Rectangle(area.X + (area.Width - size.Width) * column / 2,
                area.Y + (area.Height - size.Height) * row / 2, size.Width, size.Height);
        }
    }
}
