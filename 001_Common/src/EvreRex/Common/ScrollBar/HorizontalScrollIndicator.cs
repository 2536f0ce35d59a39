/*
 * Draws a horizontal scroll indicator in a strip along the bottom of the parent's view, stopping
 * one bar width short of the right edge. Each Draw renders the track line and thumb into the base
 * class's back-buffer bitmap, which is recreated when its size no longer fits, then composites it
 * with an alpha derived from the base Opacity. The fading thread in the base class therefore only
 * needs to change Opacity and request a redraw.
 */
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.Windows.Forms;
using System.ComponentModel;
using EvreRex.Common.Drawing;

namespace EvreRex.Common.ScrollBar
{
    public class HorizontalScrollIndicator : ScrollBar
    {
        private Color m_BorderColor;
        // --- Constructor

        public HorizontalScrollIndicator(IScrollable aParent, DoubleBufferingControl invokingControl)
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
		    // Nothing is drawn while hidden or fully transparent, or when the view is no wider
		    // than the bar, which would leave the track with zero or negative width.
		    if (!this.Visible || this.ScrollBarConfiguration.Width <= 0 || this.Opacity == 0 ||
		        this.Parent.ViewDimension.Width <= this.ScrollBarConfiguration.Width)
			{
				return;
			}

		    //
			// Create drawing bitmap and graphics (if necessary) and draw on them
            Rectangle trackBounds = new Rectangle(0, this.Parent.ViewDimension.Height -
				this.ScrollBarConfiguration.Width, this.Parent.ViewDimension.Width - 
				this.ScrollBarConfiguration.Width, this.ScrollBarConfiguration.Width);            

		    // Check if size match needed (not if first time create)
            if (m_BmpBuffer != null)
			{
				// With a 300x200 view and bar width 8 the track is (0, 192, 292, 8); the buffer is
				// recreated only when that size changes, and the base class also drops it when a
				// parent control resizes.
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

            // The thumb is drawn one pixel narrower and shorter than computed; if that leaves no
            // area, this frame composites nothing, track included.
            Rectangle thumbBounds = GetThumbBounds(trackBounds);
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
			
				// Opacity is a percentage: 50 gives 0.5 * 255 = 127.5, truncated to alpha 127;
				// Draw passes Point.Empty as the offset.
				BmGraphics.DrawAlpha(gr, m_BmpBuffer, (Byte)((((float)(this.Opacity)) / 100) * 255), trackBounds.X + trackOffset.X, trackBounds.Y + trackOffset.Y);				
			}
		}

        private void DrawTrackLine(Graphics gr, Rectangle bounds)
        {
            Pen trackLinePen = new Pen(this.ScrollBarConfiguration.TrackLineColor,this.ScrollBarConfiguration.TrackLineWidth);
            try
            {
                // The line is drawn in buffer coordinates along the middle row, e.g. y = 4 for an
                // 8-pixel-high track.
                gr.DrawLine(trackLinePen, 0, bounds.Height / 2, bounds.Width, bounds.Height / 2);
            }
            finally
            {
                trackLinePen.Dispose();
            }
        }

        private Rectangle GetThumbBounds(Rectangle trackBounds)
        {
        	int viewWidth;
            int thumbWidth;
            int thumbLocX;

            if(this.Parent.ViewDimension.Height <= 0 || this.Parent.DocumentDimension.Height <= 0)
            {
                return new Rectangle(0, 0, 0, this.ScrollBarConfiguration.Width);
            }

            // Scrolling past either end enlarges the effective width by the overshoot, so the
            // thumb shrinks while overscrolling.
            if(this.Parent.ScrollOffset.X < 0)
            {
                viewWidth = this.Parent.DocumentDimension.Width - this.Parent.ScrollOffset.X;
            } 
            else if(this.Parent.ScrollOffset.X + this.Parent.ViewDimension.Width > this.Parent.DocumentDimension.Width)
            {
                viewWidth = this.Parent.ScrollOffset.X + this.Parent.ViewDimension.Width;
            }
            else
            {
                viewWidth = this.Parent.DocumentDimension.Width;
            }

            // Example: view width 300, document 1200, offset 450, track 292x8, radius 2 gives
            // viewWidth 1200, thumbWidth 300 / 1200 * 292 = 73, then thumbLocX = 219 * 450 / 900 =
            // 109.5, truncated to 109, so the thumb is (109, 0, 73, 8).
            thumbWidth = (int) ((float)this.Parent.ViewDimension.Width/(float)viewWidth * trackBounds.Width);
            
            // The thumb is capped at the track width and kept at least the track height plus twice
            // the radius, 8 + 4 = 12 in the example.
            if (thumbWidth > trackBounds.Width)
            {
                thumbWidth = trackBounds.Width;
            } else if(thumbWidth < trackBounds.Height+(this.ScrollBarConfiguration.Radius * 2)){
                thumbWidth = trackBounds.Height+(this.ScrollBarConfiguration.Radius * 2);
            }
            else if(thumbWidth < 0)
            {
                thumbWidth = 0;
            }

            thumbLocX = (int) ((trackBounds.Width - thumbWidth) * ((float)this.Parent.ScrollOffset.X/((float)this.Parent.DocumentDimension.Width-(float)this.Parent.ViewDimension.Width)));

            // Clamping keeps the thumb inside the track; a negative offset gives a negative ratio
            // and pins the thumb at 0.
            if (thumbLocX < 0)
            {
                thumbLocX = 0;
            } else if(thumbLocX + thumbWidth > trackBounds.Width)
            {
                thumbLocX = trackBounds.Width - thumbWidth;
            }

			return new Rectangle(thumbLocX, 0, thumbWidth, trackBounds.Height);
        }
    }
}
