/*
 * Draws a vertical scroll indicator as a full-height strip along the right edge of the parent's
 * view. Draw reuses the base class's back-buffer bitmap, rebuilding it when the track size
 * changes, paints the background, optional track line and a rounded thumb placed by GetThumbBounds
 * into it, then blends it onto the target. The blend alpha comes from the base Opacity, which the
 * base class's fade thread animates.
 */
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.Windows.Forms;
using System.ComponentModel;
using EvreRex.Common.Drawing;

namespace EvreRex.Common.ScrollBar
{
    public class VerticalScrollIndicator : ScrollBar
    {
        private Color m_BorderColor;
        // --- Constructor

        public VerticalScrollIndicator(IScrollable aParent, DoubleBufferingControl invokingControl)
            :base(aParent, invokingControl)
        {
            
        }

        // --- Public properties

        public virtual Color BorderColor
        {
            get
            {
                return m_BorderColor;
            }
            set
            {
                if (m_BorderColor != value)
                {
                    m_BorderColor = value;
                    OnPropertyChanged(new PropertyChangedEventArgs("ListBoxConfiguration.BorderColor"));
                }
            }
        }

        // Public methods

        public override void Draw(Graphics gr)
        {            
            this.DrawAndUpdate(gr, Point.Empty);
        }

		private void DrawAndUpdate(Graphics gr, Point trackOffset)
		{
            // Drawing is skipped while hidden, fully transparent, with no bar width, or when the
            // view has no height.
            if (!this.Visible || this.ScrollBarConfiguration.Width <= 0 || this.Opacity == 0 ||
                this.Parent.ViewDimension.Height <= 0)
			{
				return;
			}

            //
            // Create drawing bitmap and graphics (if necessary) and draw on them
            Rectangle trackBounds = new Rectangle(this.Parent.ViewDimension.Width -
                this.ScrollBarConfiguration.Width, 0, this.ScrollBarConfiguration.Width, this.Parent.ViewDimension.Height);

            // Check if size match needed (not if first time create)
            if (m_BmpBuffer != null)
            {
                // A 300x200 view with bar width 8 gives the track (292, 0, 8, 200); the buffer
                // must match it exactly, so a size change discards it and the next check rebuilds
                // it.
                if (trackBounds.Width != m_BmpBuffer.Width ||
                    trackBounds.Height != m_BmpBuffer.Height)
                {
                    DisposeBackBuffer();
                }
            }

            if (m_BmpBuffer == null || m_gfxBmpBuffer == null)
            {
                // Create new objects with same dimensions
                m_BmpBuffer = new Bitmap(trackBounds.Width, trackBounds.Height, PixelFormat.Format32bppArgb);
                m_gfxBmpBuffer = Graphics.FromImage(m_BmpBuffer);
            }

            // Calculate thumb size
            Rectangle thumbBounds = GetThumbBounds(trackBounds);
            // One pixel is taken off each dimension of the thumb; when nothing remains, the whole
            // frame is skipped, background included.
            thumbBounds.Width -= 1;
            thumbBounds.Height -= 1;

			if (thumbBounds.Width > 0 && thumbBounds.Height > 0)
			{
                m_gfxBmpBuffer.Clear(this.ScrollBarConfiguration.ScrollBarColor);

                // Draw track line
                if (this.ScrollBarConfiguration.TrackLineVisible)
                {                    
                    DrawTrackLine(m_gfxBmpBuffer, trackBounds);
                }

				InkColor inkColor = new InkColor(this.ScrollBarConfiguration.ScrollThumbColor, Color.Empty, Color.Empty, this.ScrollBarConfiguration.ScrollThumbColor);
				m_DrawingHelper.FillRoundedRect(m_gfxBmpBuffer,thumbBounds, this.ScrollBarConfiguration.Radius,
                    inkColor, Color.Empty, 1.0F, GradientFillDirection.LeftToRight);
			
				// The 0 to 100 opacity becomes a byte alpha, e.g. 80 gives 204; the buffer lands
				// at the track's position plus trackOffset.
				BmGraphics.DrawAlpha(gr, m_BmpBuffer, (Byte)((((float)(this.Opacity)) / 100) * 255),
					trackBounds.X + trackOffset.X, trackBounds.Y + trackOffset.Y);				
			}
		}

        private void DrawTrackLine(Graphics gr, Rectangle bounds)
        {
            Pen trackLinePen = new Pen(this.ScrollBarConfiguration.TrackLineColor, this.ScrollBarConfiguration.TrackLineWidth);
            try
            {
                // A vertical line down the middle column of the buffer, e.g. x = 4 for an
                // 8-pixel-wide track.
                gr.DrawLine(trackLinePen,bounds.Width / 2, 0,bounds.Width / 2,bounds.Height);
            }
            finally
            {
                trackLinePen.Dispose();
            }
        }

        private Rectangle GetThumbBounds(Rectangle trackBounds)
        {
        	int viewHeight;
            int thumbHeight;
            int thumbLocY;

            // With no view or document height the thumb gets zero height, so the caller draws
            // nothing.
            if(this.Parent.ViewDimension.Height <= 0 || this.Parent.DocumentDimension.Height <= 0)
            {
                return new Rectangle(0,0, this.ScrollBarConfiguration.Width, 0);
            }

            // Overscroll above the top or below the bottom adds the overshoot to the effective
            // height, so the thumb shrinks.
            if(this.Parent.ScrollOffset.Y < 0)
            {
                viewHeight = this.Parent.DocumentDimension.Height - this.Parent.ScrollOffset.Y;
            } 
            else if(this.Parent.ScrollOffset.Y + this.Parent.ViewDimension.Height > this.Parent.DocumentDimension.Height)
            {
                viewHeight = this.Parent.ScrollOffset.Y + this.Parent.ViewDimension.Height;
            }
            else
            {
                viewHeight = this.Parent.DocumentDimension.Height;
            }

            // Example: view 200 tall, document 800, offset 300, track 8x200, radius 2: viewHeight
            // stays 800, thumbHeight = 200 / 800 * 200 = 50, and thumbLocY = (200 - 50) * 300 /
            // 600 = 75, giving (0, 75, 8, 50).
            thumbHeight = (int) ((float)this.Parent.ViewDimension.Height/(float)viewHeight * trackBounds.Height);
            
            // The height is capped at the track and raised to at least the track width plus twice
            // the radius, 8 + 4 = 12 here.
            if (thumbHeight > trackBounds.Height)
            {
                thumbHeight = trackBounds.Height;
            } else if(thumbHeight < trackBounds.Width+(this.ScrollBarConfiguration.Radius * 2)){
                thumbHeight = trackBounds.Width+(this.ScrollBarConfiguration.Radius * 2);
            }
            else if(thumbHeight < 0)
            {
                thumbHeight = 0;
            }

            thumbLocY = (int) ((trackBounds.Height - thumbHeight) * ((float)this.Parent.ScrollOffset.Y/((float)this.Parent.DocumentDimension.Height-(float)this.Parent.ViewDimension.Height)));

            // An offset of -100 yields a negative position pinned to 0, and any overshoot past the
            // end is pulled back so the thumb ends at the track's bottom.
            if (thumbLocY < 0)
            {
                thumbLocY = 0;
            } else if(thumbLocY + thumbHeight > trackBounds.Height)
            {
                thumbLocY = trackBounds.Height - thumbHeight;
            }

			return new Rectangle(0, thumbLocY, trackBounds.Width, thumbHeight);
        }
    }
}
