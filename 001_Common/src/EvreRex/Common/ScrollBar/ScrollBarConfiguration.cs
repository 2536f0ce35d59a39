/*
 * Stores the look and visibility settings of a custom scroll bar and raises PropertyChanged
 * whenever one of them actually changes. Each property has a ShouldSerialize and a Reset method
 * that compare against, or restore, the same defaults the constructor sets. The designer can
 * therefore persist only the values that differ from those defaults and offer a reset for them.
 * Radius is stored in unscaled units and converted through the hardware scale factor on every read
 * and write. MaxOpacity is clamped to the range 0 to 100 when it is set.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using EvreRex.Common;

namespace EvreRex.Common.ScrollBar
{
    public class ScrollBarConfiguration : INotifyPropertyChanged
    {
        #region Attributes

        /// <summary>
        /// These shared defaults are used by the constructor and by the matching ShouldSerialize
        /// and Reset methods, so any property that equals one of them is treated as unchanged.
        /// </summary>
        private static Color trackLineColor = Color.DarkGray;
        private static Color scrollColor = Color.Silver;
        private static Color trackScrollThumbColor = Color.Black;
		private bool trackLineVisible;
		private Color trackLineColorField;
		private Color scrollBarColor;
		private Single trackLineWidth;
		private Int32 scrollBarRadius;
		private ScrollBarVisibilityEnum scrollBarBehavior;
		private Int32 scrollBarWidth;
		private Int32 opacity;
		private Color trackScrollThumbColorField;

        #endregion

        #region Constructor

        /// <summary>
        /// The values set here must match the literals and static defaults in each ShouldSerialize
        /// and Reset pair. Otherwise the designer would persist, or restore, the wrong value.
        /// </summary>
        public ScrollBarConfiguration()
            : base()
        {
            //create default configuration
            trackLineColorField = trackLineColor;
            trackLineVisible = true;
            trackLineWidth = 1.0f;
            scrollBarColor = scrollColor;
            scrollBarRadius = (int)3;
            scrollBarBehavior = ScrollBarVisibilityEnum.VisibleDuringScrolling;
            trackScrollThumbColorField = trackScrollThumbColor;
            scrollBarWidth = 5;
            opacity = 100;
        }

        #endregion

        #region Public

        /// <summary>
        /// Gets or sets the tracker color
        /// </summary>
        /// <value>The tracker color.</value>
        public virtual Color ScrollThumbColor
        {
            get { return trackScrollThumbColorField; }
            set
            {
                // Every setter raises PropertyChanged only when the value differs from the stored
                // one, so assigning the current value does nothing.
                if (trackScrollThumbColorField != value)
                {
                    trackScrollThumbColorField = value;
                    OnPropertyChanged(new PropertyChangedEventArgs("ScrollThumbColor"));
                }
            }
        }

        /// <summary>
        /// Methods named ShouldSerialize followed by a property name tell the Windows Forms
        /// designer whether that property is written out. Returning false keeps default values out
        /// of the generated code.
        /// </summary>
        protected virtual bool ShouldSerializeScrollThumbColor()
        {
            return ScrollThumbColor != trackScrollThumbColor;
        }

        protected virtual void ResetTrackScrollThumbColor()
        {
            ScrollThumbColor = trackScrollThumbColor;
        }
	
        /// <summary>
        /// Gets or sets whether or not to display the track line
        /// </summary>
        /// <value><c>true</c> if [track line visible]; otherwise, <c>false</c>.</value>
        public bool TrackLineVisible
        {
            get { return trackLineVisible; }
            set
            {
                if (trackLineVisible != value)
                {
                    trackLineVisible = value;
                    OnPropertyChanged(new PropertyChangedEventArgs("TrackLineVisible"));
                }
            }
        }

        protected virtual bool ShouldSerializeTrackLineVisible()
        {
            // Because the default is true, only a hidden track line needs to be persisted.
            return !TrackLineVisible;
        }

        protected virtual void ResetTrackLineVisible()
        {
            TrackLineVisible = true;
        }

        /// <summary>
        /// Gets or sets the drawing color of the Trackline
        /// </summary>
        /// <value>The color of the track line.</value>
        public Color TrackLineColor
        {
            get { return trackLineColorField; }
            set
            {
                if (trackLineColorField != value)
                {
                    trackLineColorField = value;
                    OnPropertyChanged(new PropertyChangedEventArgs("TrackLineColor"));
                }
            }
        }

        protected virtual bool ShouldSerializeTrackLineColor()
        {
            return TrackLineColor != trackLineColor;
        }

        protected virtual void ResetTrackLineColor()
        {
            TrackLineColor = trackLineColor;
        }

        /// <summary>
        /// Gets or sets the width of the drawn Trackline
        /// </summary>
        /// <value>The width of the track line.</value>
        public Single TrackLineWidth
        {
            get { return trackLineWidth; }
            set
            {
                if (trackLineWidth != value)
                {
                    trackLineWidth = value;
                    OnPropertyChanged(new PropertyChangedEventArgs("TrackLineWidth"));
                }
            }
        }

        protected virtual bool ShouldSerializeTrackLineWidth()
        {
            return TrackLineWidth != 1.0f;
        }

        protected virtual void ResetTrackLineWidth()
        {
            TrackLineWidth = 1.0f;
        }

        /// <summary>
        /// Gets or sets the  color of the Trackbar
        /// </summary>
        /// <value>The color of the scroll bar.</value>
        public Color ScrollBarColor
        {
            get { return scrollBarColor; }
            set
            {
                if (scrollBarColor != value)
                {
                    scrollBarColor = value;
                    OnPropertyChanged(new PropertyChangedEventArgs("ScrollBarColor"));
                }
            }
        }

        protected virtual bool ShouldSerializeScrollBarColor()
        {
            return ScrollBarColor != scrollColor;
        }

        protected virtual void ResetScrollBarColor()
        {
            ScrollBarColor = scrollColor;
        }

        /// <summary>
        /// Gets or sets the visibility of scrollbar.  
        /// </summary>
        /// <value>The scroll bar behavior.</value>
        public virtual ScrollBarVisibilityEnum ScrollBarBehavior
        {
            get { return scrollBarBehavior; }
            set
            {
                if (ScrollBarBehavior != value)
                {
                    scrollBarBehavior = value;
                    OnPropertyChanged(new PropertyChangedEventArgs("UserModel"));
                }
            }
        }

        protected virtual bool ShouldSerializeScrollBarBehavior()
        {
            return ScrollBarBehavior != ScrollBarVisibilityEnum.VisibleDuringScrolling;
        }

        protected virtual void ResetScrollBarBehavior()
        {
            ScrollBarBehavior = ScrollBarVisibilityEnum.VisibleDuringScrolling;
        }


        /// <summary>
        /// Gets or sets the Radius.  
        /// </summary>
        /// <value>The scroll bar max radius.</value>
        public virtual Int32 Radius
        {
            // The field holds an unscaled radius and the getter multiplies it by the scale factor
            // width, truncating through the cast. For example, a stored 3 at a scale of 2 reads as
            // 6.
            get { return (Int32)(scrollBarRadius * HardwareParameters.ScaleFactor.ScaleDimensions.Width); }
            set
            {
                // The comparison uses the scaled value, so the check happens in the same units the
                // caller passed in.
                if (Radius != value)
                {
                    // Dividing by the scale loses any remainder. At a scale of 2, setting 7 stores
                    // 3, and the property then reads back as 6, not 7.
                    scrollBarRadius = (Int32)(value / HardwareParameters.ScaleFactor.ScaleDimensions.Width);
                    OnPropertyChanged(new PropertyChangedEventArgs("Radius"));
                }
            }
        }

        protected virtual bool ShouldSerializeRadius()
        {
            // The default is checked against the scaled value. At a scale of 2 the stored default
            // of 3 reads as 6, so it counts as non-default and is serialized.
            return Radius != 3;
        }

        protected virtual void ResetRadius()
        {
            Radius = 3;
        }

        /// <summary>
        /// Gets or sets the Opacity.  
        /// </summary>
        /// <value>The scroll bar opacity.</value>
        public virtual Int32 MaxOpacity
        {
            get { return this.opacity; }
            set
            {
                // The incoming value is compared before clamping. With 100 stored, setting 150
                // passes this check, is clamped back to 100, and still raises PropertyChanged.
                if (this.opacity != value)
                {
                    // Out-of-range values are pulled to the nearest bound: -5 becomes 0 and 250
                    // becomes 100.
                    if (value < 0)
                    {
                        this.opacity = 0;
                    }
                    else if (value > 100)
                    {
                        this.opacity = 100;
                    }
                    else
                    {
                        this.opacity = value;
                    }
                    OnPropertyChanged(new PropertyChangedEventArgs("Opacity"));
                }
            }
        }

        protected virtual bool ShouldSerializeMaxOpacity()
        {
            return MaxOpacity != 100;
        }

        protected virtual void ResetMaxOpacity()
        {
            MaxOpacity = 100;
        }


        /// <summary>
        /// Gets or sets the scrollbar width 
        /// </summary>
        /// <value>The width of the scroll bar.</value>
        public Int32 Width
        {
            get { return scrollBarWidth; }
            set
            {
                if (scrollBarWidth != value)
                {
                    scrollBarWidth = value;
                    OnPropertyChanged(new PropertyChangedEventArgs("Width"));
                }
            }
        }

        protected virtual bool ShouldSerializeWidth()
        {
            // The default of 5 matches the constructor, so an untouched width is not persisted.
            return Width != 5;
        }

        protected virtual void ResetWidth()
        {
            Width = 5;
        }

        #endregion

        #region Events

        public event PropertyChangedEventHandler PropertyChanged;

        /// <summary>
        /// The event is raised with this configuration as the sender. Overriding this method
        /// intercepts every property notification the class sends, because all setters go through
        /// it.
        /// </summary>
        protected virtual void OnPropertyChanged(PropertyChangedEventArgs e)
        {
            if (PropertyChanged != null)
            {
                PropertyChanged(this, e);
            }
        }

        #endregion
    }
}
