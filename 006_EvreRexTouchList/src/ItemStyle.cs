#region Using directives

using System.Drawing;
using System.Drawing.Drawing2D;
using System.ComponentModel;
using System.Windows.Forms;
using EvreRex.Common.Layout;
using EvreRex.Common;
using HardwareParameters = EvreRex.Common.HardwareParameters;

#endregion

namespace EvreRex.TouchList
{
	/// <summary>
	/// Base abstract class for all list item styles. Encapsulates some basic functionality and definition of common properties. 
	/// </summary>
	public abstract class ItemStyle: INotifyPropertyChanged, System.ICloneable, System.IDisposable
	{
		#region Public events
		
		/// <summary>
		/// Occurs when value of any public property changes.
		/// </summary>
		public event PropertyChangedEventHandler PropertyChanged;
		#endregion

		#region Protected methods
		/// <summary>
		/// OnPropertyChanged event delegate.
		/// </summary>
		protected virtual void OnPropertyChanged(PropertyChangedEventArgs e)
		{
			// Copied to a local so that a handler removed after the null check cannot leave a null
			// delegate to invoke.
			PropertyChangedEventHandler listener = PropertyChanged; 

			if ( listener != null )
				listener( this, e );
		}

		/// <summary>
		/// Raises PropertyChanged for the named property.
		/// </summary>
		protected void OnPropertyChanged(string propertyName)
		{
			OnPropertyChanged(new PropertyChangedEventArgs(propertyName));
		}
		#endregion

		#region Private members and methods
		private static Alignment		s_Alignment;

		private string					m_itemName;
		private RectangleF				m_bounds;
		private Rectangle				m_defaultBounds = new Rectangle(2, 2, 80, 20);
		private Color					m_backColor = Color.Transparent;
		private string					m_displayMember = string.Empty;
        /// <summary>
        /// m_alignment starts from s_Alignment, which ShouldSerializeAlignment and ResetAlignment
        /// also treat as the default.
        /// </summary>
        private Alignment				m_alignment = s_Alignment;
        private Region					m_oldRegion; // previous clipping region
		private Region					m_newRegion; // new clip region for next drawn item
		private AnchorStyles            m_anchor;

		private bool					m_bDisposed = false;

        /// <summary>
        /// The Reset calls go through the property setters. Virtual overrides therefore run before
        /// a derived constructor body. The dash style ends up as Dash, not the field's initial
        /// Solid.
        /// </summary>
        public ItemStyle()
        {
            ResetBorderColor();
            ResetBorderDashStyle();
            ResetBorderVisible();
            ResetBorderWidth();
            ResetBounds();
            ResetAnchor();
        }

        public ItemStyle(ItemStyle original)
        {
            this.Alignment = original.Alignment;
            this.BackColor = original.BackColor;
            this.Bounds = original.Bounds;
            this.DisplayMember = original.DisplayMember;
            this.Name = original.Name;
            this.BorderColor = original.BorderColor;
            this.BorderDashStyle = original.BorderDashStyle;
            this.BorderVisible = original.BorderVisible;
            this.BorderWidth = original.BorderWidth;
            this.Bounds = original.Bounds;
            this.Anchor = original.Anchor;
        }

		/// <summary>
		/// Converts the stored unscaled bounds to screen units. With a scale of 1.5, a stored X of
		/// 3 gives 4.5.
		/// </summary>
		private RectangleF NormalizedBounds
		{
			get{return new RectangleF( HardwareParameters.ScaleFactor.ScaleDimensions.Width * m_bounds.X,
				HardwareParameters.ScaleFactor.ScaleDimensions.Height * m_bounds.Y,
				HardwareParameters.ScaleFactor.ScaleDimensions.Width * m_bounds.Width,
				HardwareParameters.ScaleFactor.ScaleDimensions.Height * m_bounds.Height ); }
		}

		/// <summary>
		/// Stores the rectangle divided by the screen scale, so m_bounds always holds
		/// resolution-independent values. With a scale of 2, 10,10,80,20 is stored as 5,5,40,10.
		/// </summary>
		private void SetNormalizedBounds(RectangleF value)
		{
			m_bounds = new RectangleF( value.X/HardwareParameters.ScaleFactor.ScaleDimensions.Width,
				value.Y/HardwareParameters.ScaleFactor.ScaleDimensions.Height,
				value.Width/HardwareParameters.ScaleFactor.ScaleDimensions.Width,
				value.Height/HardwareParameters.ScaleFactor.ScaleDimensions.Height );
		}
		#endregion

		#region Public Properties
		
		/// <summary>
		/// Gets or sets position (x,y) and size (width, height).
		/// </summary>
		public virtual Rectangle Bounds 
		{
			get 
			{
				RectangleF dim = NormalizedBounds;
				// The casts truncate toward zero, so a scaled X of 4.5 becomes 4. Each read
				// recomputes from m_bounds.
				return new Rectangle((int)dim.X,(int)NormalizedBounds.Y,(int)NormalizedBounds.Width,(int)NormalizedBounds.Height);
			}
			set 
			{
				// Compares after truncation, so a value equal to the current integer bounds
				// changes nothing and raises no event.
				if( !AreEqual(value,NormalizedBounds) )
				{
					SetNormalizedBounds(new RectangleF(value.X,value.Y,value.Width,value.Height));
					// Listeners see a bounds change as "Position", not "Bounds".
					OnPropertyChanged(new PropertyChangedEventArgs("Position"));
				}
			}
		}

		/// <summary>
		/// Indicates whether <see cref="Bounds"/> property should be persisted.
		/// </summary>
		/// <returns> True if <see cref="Bounds"/> should be persisted; false otherwise.</returns>
		protected virtual bool ShouldSerializeBounds()
		{
			// Compares screen-scaled Bounds with the unscaled default, so on a scaled display the
			// bounds are persisted even right after a reset.
			return Bounds != m_defaultBounds;
		}
		
		/// <summary>
		/// Resets <see cref="Bounds"/> to its default value.
		/// </summary>
		protected virtual void ResetBounds()
		{
			Bounds = m_defaultBounds;
		}

		private bool AreEqual( Rectangle r, RectangleF rf )
		{
			return r.X == (int)rf.X && r.Y == (int)rf.Y && r.Width == (int)rf.Width && r.Height == (int)rf.Height;
		}

		/// <summary>
		/// Name of the field to load value from data source.
		/// </summary>
		public virtual string DisplayMember
		{
			get{ return m_displayMember; }
			set{ m_displayMember = value; }
		}

		/// <summary>
		/// Gets or sets background color.
		/// </summary>
		public virtual Color BackColor 
		{
			get{ return m_backColor; }
			set
			{
				// Raises PropertyChanged on every set, even when the value is the same.
				m_backColor = value;
				OnPropertyChanged(new PropertyChangedEventArgs("BackColor"));
			}
		}

		/// <summary>
		/// Indicates whether <see cref="BackColor"/> property should be persisted.
		/// </summary>
		/// <returns>True if <see cref="BackColor"/> should be persisted; false otherwise.</returns>
		protected virtual bool ShouldSerializeBackColor()
		{
			return ! Color.Transparent.Equals(m_backColor);
		}

        /// <summary>
        /// Gets or sets anchor
        /// </summary>
        public AnchorStyles Anchor
        {
            get { return m_anchor; }
            set
            {
                if ( m_anchor != value )
                {
                    m_anchor = value;
                    OnPropertyChanged( new PropertyChangedEventArgs("Anchor") );
                }
            }
        }

        /// <summary>
        /// Indicates whether <see cref="Anchor"/> property should be persisted.
        /// </summary>
        /// <returns> True if <see cref="Anchor"/> should be persisted; false otherwise.</returns>
        protected virtual bool ShouldSerializeAnchor()
        {
            // Left is the default the constructor sets through ResetAnchor.
            return Anchor != AnchorStyles.Left;
        }

        /// <summary>
        /// Resets <see cref="Anchor"/> to its default value.
        /// </summary>
        protected virtual void ResetAnchor()
        {
            Anchor = AnchorStyles.Left;
        }

        private bool m_borderVisible = false;
        /// <summary>
        /// Indicates whether border should be drawn around the item.
        /// </summary>
        public bool BorderVisible
        {
            get { return m_borderVisible; }
            set
            {
                if (m_borderVisible != value)
                {
                    m_borderVisible = value;
                    OnPropertyChanged(new PropertyChangedEventArgs("BorderVisible"));
                }
            }
        }

        /// <summary>
        /// Indicates whether <see cref="BorderVisible"/> property should be persisted.
        /// </summary>
        /// <returns> True if <see cref="BorderVisible"/> should be persisted; false otherwise.</returns>
        protected virtual bool ShouldSerializeBorderVisible()
        {
            return m_borderVisible != false;
        }

        /// <summary>
        /// Resets <see cref="BorderVisible"/> to its default value.
        /// </summary>
        protected virtual void ResetBorderVisible()
        {
            BorderVisible = false;
        }

        private float m_borderWidth = 1;
        /// <summary>
        /// Gets or sets the border width.
        /// </summary>
        public float BorderWidth
        {
            get { return m_borderWidth; }
            set
            {
                // Negative widths are ignored without raising an event, so BorderWidth never goes
                // below zero.
                if (m_borderWidth != value && value >= 0)
                {
                    m_borderWidth = value;
                    OnPropertyChanged(new PropertyChangedEventArgs("BorderWidth"));
                }
            }
        }

        /// <summary>
        /// Indicates whether <see cref="BorderWidth"/> property should be persisted.
        /// </summary>
        /// <returns> True if <see cref="BorderWidth"/> should be persisted; false otherwise.</returns>
        protected virtual bool ShouldSerializeBorderWidth()
        {
            return m_borderWidth != 1;
        }

        /// <summary>
        /// Resets <see cref="BorderWidth"/> to its default value.
        /// </summary>
        protected virtual void ResetBorderWidth()
        {
            BorderWidth = 1;
        }

        private Color m_borderColor = Color.Black;
        /// <summary>
        /// Gets or sets border color.
        /// </summary>
        public Color BorderColor
        {
            get { return m_borderColor; }
            set
            {
                if (m_borderColor != value)
                {
                    m_borderColor = value;
                    OnPropertyChanged(new PropertyChangedEventArgs("BorderColor"));
                }
            }
        }

        /// <summary>
        /// Indicates whether <see cref="BorderColor"/> property should be persisted.
        /// </summary>
        /// <returns> True if <see cref="BorderColor"/> should be persisted; false otherwise.</returns>
        protected virtual bool ShouldSerializeBorderColor()
        {
            return BorderColor != Color.Black;
        }

        /// <summary>
        /// Resets <see cref="BorderColor"/> to its default value.
        /// </summary>
        protected virtual void ResetBorderColor()
        {
            BorderColor = Color.Black;
        }

        DashStyle dashStyle = DashStyle.Solid;
        /// <summary>
        /// Gets or sets border dash style.
        /// </summary>
        public DashStyle BorderDashStyle
        {
            get { return dashStyle; }
            set
            {
                if (dashStyle != value)
                {
                    dashStyle = value;
                    OnPropertyChanged(new PropertyChangedEventArgs("BorderDashStyle"));
                }
            }
        }

        /// <summary>
        /// Indicates whether <see cref="BorderDashStyle"/> property should be persisted.
        /// </summary>
        /// <returns> True if <see cref="BorderDashStyle"/> should be persisted; false otherwise.</returns>
        protected virtual bool ShouldSerializeBorderDashStyle()
        {
            // Compared with Dash, the value ResetBorderDashStyle and the constructor set.
            return dashStyle != DashStyle.Dash;
        }

        /// <summary>
        /// Resets <see cref="BorderDashStyle"/> to its default value.
        /// </summary>
        protected virtual void ResetBorderDashStyle()
        {
            BorderDashStyle = DashStyle.Dash;
        }

		/// <summary>
		/// Gets or sets alignment. This property is regarded as generic alignment and not valid for all descendants.
		/// </summary>
		public Alignment Alignment 
		{
			get{ return m_alignment;}
			set
			{
				// Raises PropertyChanged on every set, even when the value is the same.
				m_alignment = value;
				OnPropertyChanged(new PropertyChangedEventArgs("Alignment"));
			}
		}

		/// <summary>
		/// Indicates whether <see cref="Alignment"/> property should be persisted.
		/// </summary>
		/// <returns> True if <see cref="Alignment"/> should be persisted; false otherwise.</returns>
		protected virtual bool ShouldSerializeAlignment()
		{
			return Alignment != s_Alignment;;
		}
		/// <summary>
		/// Resets <see cref="Alignment"/> to its default value.
		/// </summary>
		protected virtual void ResetAlignment()
		{
			Alignment = s_Alignment;
		}

		/// <summary>
		/// Gets or sets style item name.
		/// </summary>
		public string Name 
		{
			get{ return m_itemName; }
			set{ m_itemName = value; }
		}

		/// <summary>
		/// Indicates whether <see cref="Name"/> property should be persisted.
		/// </summary>
		/// <returns> True if <see cref="Name"/> should be persisted; false otherwise.</returns>
		protected virtual bool ShouldSerializeName()
		{
			// The name is always persisted, whatever its value.
			return true;
		}
		/// <summary>
		/// Resets <see cref="Name"/> to its default value.
		/// </summary>
		protected virtual void ResetName()
		{
			Name = string.Empty;
		}

		#endregion

		#region Implementation of IDisposable
		/// <summary>
		/// Public implementation of Dispose pattern callable by consumers.
		/// </summary>
		public void Dispose()
		{
			Dispose(true);
			System.GC.SuppressFinalize(this);
		}

		/// <summary>
		/// In most cases for Compact Framework implementation of IDisposable is not needed. 
		/// In this class only Region that is not disposed by Graphics instance is disposed.
		/// </summary>
		protected virtual void Dispose(bool bDisposing)
		{
            // The flag makes repeated calls harmless. The regions are released on both the Dispose
            // and finalizer paths.
            if (m_bDisposed == false)
            {
                if (m_newRegion != null)
                {
                    m_newRegion.Dispose();
                    m_newRegion = null;
                }
                if (m_oldRegion != null)
                {
                    m_oldRegion.Dispose();
                    m_oldRegion = null;
                }  
            }

            m_bDisposed = true;
		}

		/// <summary>
		/// Destructor
		/// </summary>
		~ItemStyle()
		{
			Dispose(false);
		}
		#endregion

		#region Public methods

		/// <summary>
		/// Stores current clipping specified by Graphics and sets it to the area where member will be drawn in next rendering phase.
		/// </summary>
		/// <remarks>Used internaly. It is not expected to be called directly.</remarks>
		/// <param name="gr">Graphics object supplied for rendering. It will be updated according to member bounds. Its current clipping region is restored in <see cref="RestoreClipping"/>.</param>
		/// <param name="offset">Current scroll position.</param>
		protected virtual void StoreAndSetClipping( Graphics gr, Point offset )
		{
			// Graphics.Clip returns a new Region on each read, so this instance owns the saved
			// copy and must dispose it. Every StoreAndSetClipping call must be matched by
			// RestoreClipping before the next one, because the two fields hold only one saved
			// clip.
			m_oldRegion = gr.Clip;
			// Intersecting with the current clip bounds keeps the item from drawing outside the
			// area already being painted. If they don't overlap, the result is Rectangle.Empty and
			// nothing is drawn.
			m_newRegion = new Region(Rectangle.Intersect(new Rectangle(offset.X + Bounds.X,offset.Y + Bounds.Y,Bounds.Width, Bounds.Height),new Rectangle((int)gr.ClipBounds.X,(int)gr.ClipBounds.Y,(int)gr.ClipBounds.Width,(int)gr.ClipBounds.Height)));
			gr.Clip = m_newRegion;
		}

		/// <summary>
		/// Restores clipping region of Graphics object supplied in <see cref="StoreAndSetClipping"/>.
		/// </summary>
		/// <remarks>Used internaly. It is not expected to be called directly.</remarks>
		/// <param name="gr">Graphics object whose clipping is restored.</param>
		protected virtual void RestoreClipping( Graphics gr )
		{
			// The saved clip is assigned back before either region is disposed, because the
			// assignment still reads it.
			gr.Clip = m_oldRegion;
			if( m_newRegion != null)
			{
				m_newRegion.Dispose();
				m_newRegion = null;
			}
			if( m_oldRegion != null)
			{
				m_oldRegion.Dispose();
				m_oldRegion = null;
			}
		}

		/// <summary>
		/// Basic drawing procedure.
		/// </summary>
		/// <param name="gr">Graphics object.</param>
		/// <param name="rowItem">Row item that the member where style is applied to.</param>
		/// <param name="offset">Current scroll position.</param>
		/// <param name="pressed">True if the item is currently pressed, false otherwise.</param>
		public virtual void Draw( Graphics gr, RowItem rowItem, Point offset, bool pressed )
		{
            // The base draws only the border. FillItemBackground is not called here, so derived
            // styles fill the background themselves, before calling this so the border stays on
            // top.
            if (m_borderVisible)
                this.DrawBorder(gr, offset);
		}

		/// <summary>
		/// Same as <see cref="Draw"/> but used only in style designer.
		/// </summary>
		/// <param name="gr">Graphics object.</param>
		/// <param name="offset">Current scroll position.</param>
		public virtual void DrawInDesigner( Graphics gr, Point offset )
		{
            // Do not do anything
            if (BorderColor == Color.Empty || BorderColor == Color.Transparent || BorderWidth <= 0)
                return;

            Pen p = new Pen(BorderColor, BorderWidth);

            try
            {
                p.DashStyle = BorderDashStyle;
                // Unlike DrawBorder there is no -1 here, so the outline reaches one pixel further
                // right and down.
                int hPenThickness = (int)(BorderWidth / 2);
                Rectangle rect = new Rectangle(this.Bounds.X + offset.X + hPenThickness,
                    this.Bounds.Y + offset.Y + hPenThickness,
                    this.Bounds.Width - 2 * hPenThickness,
                    this.Bounds.Height - 2 * hPenThickness);
            
                gr.DrawRectangle(p, rect);
            }
            finally
            {
                p.Dispose();
            }
		}

		/// <summary>
		/// Fill item background with specified color (<see cref="BackColor"/>).
		/// </summary>
		/// <param name="gr">Graphics object.</param>
		/// <param name="offset">Current scroll position.</param>
		protected virtual void FillItemBackground( Graphics gr, Point offset )
		{
			// Color.Equals also compares the named-colour state, so only Color.Transparent itself
			// skips the fill. A colour built from ARGB with zero alpha is still filled.
			if( !BackColor.Equals( Color.Transparent ) )
			{
				SolidBrush br = new SolidBrush( BackColor );
				try
				{
					gr.FillRectangle( br, new Rectangle( Bounds.X + offset.X, Bounds.Y + offset.Y, Bounds.Width, Bounds.Height ) );
				}
				finally
				{
					br.Dispose();
				}
			}
		}

		/// <summary>
		/// Draws border around the item.
		/// </summary>
		/// <param name="gr">Graphics object.</param>
		/// <param name="offset">Current scroll position.</param>
		protected virtual void DrawBorder( Graphics gr, Point offset )
		{
            // Do not do anything
            if (BorderColor == Color.Empty || BorderColor == Color.Transparent || BorderWidth <= 0)
                return;

            Pen p = new Pen(BorderColor, BorderWidth);

            try
            {
                p.DashStyle = BorderDashStyle;
                // Insets the rectangle by half the pen width, because the pen is centred on the
                // outline. The extra -1 makes up for DrawRectangle covering Width+1 pixels. With
                // Bounds 0,0,80,20 and width 3, rect is 1,1,77,17, and the stroke spans x 0..79.
                int hPenThickness = (int)(BorderWidth / 2);

                Rectangle rect = new Rectangle(this.Bounds.X + offset.X + hPenThickness,
                    this.Bounds.Y + offset.Y + hPenThickness,
                    this.Bounds.Width - 2 * hPenThickness - 1,
                    this.Bounds.Height - 2 * hPenThickness - 1);

                gr.DrawRectangle(p, rect);
            }
            finally
            {
                p.Dispose();
            }
		}

		/// <summary>
		/// Mouse down logic.
		/// </summary>
		/// <returns>True if state of the item has changed, false otherwise.</returns>
		public virtual bool OnMouseDown()
		{
			// The base style has no interactive state, so mouse and click handlers report no
			// change.
			return false;
		}
		/// <summary>
		/// Mouse move logic.
		/// </summary>
		/// <returns>True if state of the item has changed, false otherwise.</returns>
		public virtual bool OnMouseMove()
		{
			return false;
		}
		/// <summary>
		/// Mouse up logic.
		/// </summary>
		/// <returns>True if state of the item has changed, false otherwise.</returns>
		public virtual bool OnMouseUp()
		{
			return false;
		}
		/// <summary>
		/// Click logic.
		/// </summary>
		/// <param name="rowItem">Row item whose member has the styler associated.</param>
		/// <returns>True if state of the item has changed, false otherwise.</returns>
		public virtual bool OnClick( RowItem rowItem )
		{
			return false;
		}
		/// <summary>
		/// Drag logic.
		/// </summary>
		/// <returns>True if state of the item has changed, false otherwise.</returns>
		public virtual bool OnDrag()
		{
			return false;
		}
		/// <summary>
		/// Scale item with specified scale factor.
		/// </summary>
		/// <param name="scaleFactor">Value of scale factor.</param>
		public void Scale( SizeF scaleFactor )
		{
			// Multiplies the on-screen bounds and stores the result unscaled. With a screen scale
			// of 1 and a factor of 2, 10,10,80,20 becomes 20,20,160,40. No PropertyChanged is
			// raised.
			SetNormalizedBounds(new RectangleF( NormalizedBounds.X * scaleFactor.Width, NormalizedBounds.Y * scaleFactor.Height, NormalizedBounds.Width * scaleFactor.Width, NormalizedBounds.Height * scaleFactor.Height) );
		}
		
		/// <summary>
		/// Resize the item with specified width and height. The values are used depending on <see cref="Anchor"/> property.
		/// </summary>
		/// <param name="dW">Increment width value.</param>
		/// <param name="dH">Increment height value.</param>
		public void Resize( float dW, float dH )
		{
			float dx = NormalizedBounds.X;
			float dy = NormalizedBounds.Y;
			float dw = NormalizedBounds.Width;
			float dh = NormalizedBounds.Height;
			// Left and Right both set: the item stretches by dW.
			if( ( (Anchor) & AnchorStyles.Left ) != 0 && ( (Anchor) & AnchorStyles.Right ) != 0 )
			{
				dw = NormalizedBounds.Width + dW;
			}
			// Neither Left nor Right: the item stays centred and moves by half of dW.
			if( ( (Anchor) & AnchorStyles.Left ) == 0 && ( (Anchor) & AnchorStyles.Right ) == 0 )
			{
				dx = NormalizedBounds.X + dW/2;
			}
			// Right only: the item keeps its distance to the right edge. With X=10 and dW=20, X
			// becomes 30. With Left only, X and Width stay unchanged.
			if( ( (Anchor) & AnchorStyles.Left ) == 0 && ( (Anchor) & AnchorStyles.Right ) != 0 )
			{
				dx = NormalizedBounds.X + dW;
			}
			// The vertical rules mirror the horizontal ones, using Top and Bottom with dH.
			if( ( (Anchor) & AnchorStyles.Top ) != 0 && ( (Anchor) & AnchorStyles.Bottom ) != 0 )
			{
				dh = NormalizedBounds.Height + dH;
			}
			if( ( (Anchor) & AnchorStyles.Top ) == 0 && ( (Anchor) & AnchorStyles.Bottom ) == 0 )
			{
				dy = NormalizedBounds.Y + dH/2;
			}
			if( ( (Anchor) & AnchorStyles.Top ) == 0 && ( (Anchor) & AnchorStyles.Bottom ) != 0 )
			{
				dy = NormalizedBounds.Y + dH;
			}
			// dW and dH are in screen units, as the bounds read here are. This goes straight to
			// the field, so no PropertyChanged is raised.
			SetNormalizedBounds( new RectangleF( dx,dy,dw,dh ) );
		}
		#endregion

		#region Implementation of ICloneable
		/// <summary>
		/// Returns a clone of current instance, implementing ICloneable interface.
		/// </summary>
		/// <returns>A clone of current instance.</returns>
		public virtual object Clone()
		{
			return null;
		}
		#endregion
	}
}
