/*
 * Holds the drawing settings for a scroll bar and its track line, starting each at a fixed default
 * in the constructor. Every property setter raises PropertyChanged through OnPropertyChanged, so a
 * listening control can redraw. Each property is paired with ShouldSerializeX and ResetX methods,
 * which the Windows Forms designer finds by name: it persists a value only when it differs from
 * its default, and Reset restores that default through the setter, so the change event still
 * fires.
 */
namespace EvreRex.TouchList
{
    #region using
    using System;
    using System.Drawing;
    using System.ComponentModel;
    #endregion
    public class ScrollBarConfiguration : INotifyPropertyChanged
    {
        /// <summary>
        /// The defaults are read-only instance fields; the constructor copies them into the backing
        /// fields, and every ShouldSerialize and Reset method compares against or restores these
        /// same values.
        /// </summary>
        private readonly bool DEFAULT_TRACK_LINE_VISIBLE = true;
        private readonly Color DEFAULT_TRACK_LINE_COLOR = Color.Silver;
        private readonly float DEFAULT_TRACK_LINE_WIDTH = 1.0F;
        private readonly Color DEFAULT_SCROLL_BAR_COLOR = Color.DarkGray;
        private readonly Int32 DEFAULT_SCROLL_BAR_RADIUS = 3;
        private readonly Int32 DEFAULT_SCROLL_BAR_WIDTH = 3;

        private Boolean _trackLineVisible;
        private Color _trackLineColor;
        private float _trackLineWidth;
        private Color _scrollBarColor;
        private Int32 _scrollBarRadius;
        private Int32 _scrollBarWidth;

        public ScrollBarConfiguration()
        {
            _trackLineColor = DEFAULT_TRACK_LINE_COLOR;
            _trackLineVisible = DEFAULT_TRACK_LINE_VISIBLE;
            _trackLineWidth = DEFAULT_TRACK_LINE_WIDTH;
            _scrollBarColor = DEFAULT_SCROLL_BAR_COLOR;
            _scrollBarRadius = DEFAULT_SCROLL_BAR_RADIUS;
            _scrollBarWidth = DEFAULT_SCROLL_BAR_WIDTH;
        }

        public Boolean TrackLineVisible
        {
            get { return _trackLineVisible; }
            set
            {
                _trackLineVisible = value;
                // This setter raises PropertyChanged on every assignment, even when the value is
                // unchanged; TrackLineColor, TrackLineWidth and Width behave the same way.
                this.OnPropertyChanged(this, new PropertyChangedEventArgs("TrackLineVisible"));
            }
        }
        /// <summary>
        /// Returns true only when the flag differs from the default, so false is written by the
        /// designer and true is left out.
        /// </summary>
        protected virtual Boolean ShouldSerializeTrackLineVisible()
        {
            return this.TrackLineVisible != DEFAULT_TRACK_LINE_VISIBLE;
        }
        protected virtual void ResetTrackLineVisible()
        {
            this.TrackLineVisible = DEFAULT_TRACK_LINE_VISIBLE;
        }

        public Color TrackLineColor
        {
            get { return _trackLineColor; }
            set
            {
                _trackLineColor = value;
                this.OnPropertyChanged(this, new PropertyChangedEventArgs("TrackLineColor"));
            }
        }
        protected virtual Boolean ShouldSerializeTrackLineColor()
        {
            // Color equality also compares known-color identity, so a colour built from the same
            // ARGB values as Silver still counts as non-default and is serialized.
            return this.TrackLineColor != DEFAULT_TRACK_LINE_COLOR;
        }
        protected virtual void ResetTrackLineColor()
        {
            this.TrackLineColor = DEFAULT_TRACK_LINE_COLOR;
        }

        public float TrackLineWidth
        {
            get { return _trackLineWidth; }
            set
            {
                _trackLineWidth = value;
                this.OnPropertyChanged(this, new PropertyChangedEventArgs("TrackLineWidth"));
            }
        }
        protected virtual Boolean ShouldSerializeTrackLineWidth()
        {
            // This is an exact float comparison: 1.0F is left out, while 1.5F, or a value that
            // differs from 1.0F only by rounding, is written.
            return this.TrackLineWidth != DEFAULT_TRACK_LINE_WIDTH;
        }
        protected virtual void ResetTrackLineWidth()
        {
            this.TrackLineWidth = DEFAULT_TRACK_LINE_WIDTH;
        }

        public Color ScrollBarColor
        {
            get { return _scrollBarColor; }
            set
            {
                // Here and in Radius the setter skips both the store and the event when the new
                // value equals the current one, so listeners get no repeat notifications.
                if (_scrollBarColor != value)
                {
                    _scrollBarColor = value;
                    this.OnPropertyChanged(this, new PropertyChangedEventArgs("ScrollBarColor"));
                }
            }
        }
        protected virtual Boolean ShouldSerializeScrollBarColor()
        {
            return this.ScrollBarColor != DEFAULT_SCROLL_BAR_COLOR;
        }
        protected virtual void ResetScrollBarColor()
        {
            this.ScrollBarColor = DEFAULT_SCROLL_BAR_COLOR;
        }

        public Int32 Radius
        {
            get { return _scrollBarRadius; }
            set
            {
                if (_scrollBarRadius != value)
                {
                    _scrollBarRadius = value;
                    this.OnPropertyChanged(this, new PropertyChangedEventArgs("Radius"));
                }
            }
        }
        protected virtual Boolean ShouldSerializeRadius()
        {
            return this.Radius != DEFAULT_SCROLL_BAR_RADIUS;
        }
        protected virtual void ResetRadius()
        {
            this.Radius = DEFAULT_SCROLL_BAR_RADIUS;
        }

        public Int32 Width
        {
            get { return _scrollBarWidth; }
            set
            {
                _scrollBarWidth = value;
                this.OnPropertyChanged(this, new PropertyChangedEventArgs("Width"));
            }
        }
        protected virtual Boolean ShouldSerializeWidth()
        {
            return this.Width != DEFAULT_SCROLL_BAR_WIDTH;
        }
        protected virtual void ResetWidth()
        {
            this.Width = DEFAULT_SCROLL_BAR_WIDTH;
        }

        #region INotifyPropertyChanged Members

        public event PropertyChangedEventHandler PropertyChanged;
        /// <summary>
        /// Forwards the given sender instead of this, and does nothing when no handler is attached.
        /// </summary>
        protected void OnPropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            if (this.PropertyChanged != null)
                this.PropertyChanged(sender, e);
        }
        #endregion
    }
}
