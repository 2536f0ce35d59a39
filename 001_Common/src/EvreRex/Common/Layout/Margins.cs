/*
 * Holds four margin values stored unscaled and clamped to be non-negative, and returns them scaled
 * by a ScaleFactor shared by every instance. The setters raise PropertyChanged when a stored value
 * changes, using names fetched from PropertyNameTable. The values given at construction are kept
 * as defaults for the ShouldSerialize and Reset methods, following the component-model
 * serialization convention.
 */
namespace EvreRex.Common.Layout
{
	using System;
	using System.ComponentModel;
	using System.Drawing;
	using System.Runtime.CompilerServices;

	public class Margins : INotifyPropertyChanged, ICloneable
	{
		private int top;
		private int left;
		private int right;
		private int bottom;
		/// <summary>
		/// The defaults are set once by Initialize and never change afterwards.
		/// </summary>
		private int defaultTop;
		private int defaultBottom;
		private int defaultRight;
		private int defaultLeft;
		/// <summary>
		/// Backing delegate for PropertyChanged, so the add and remove accessors can be
		/// synchronized.
		/// </summary>
		private PropertyChangedEventHandler propertyChanged;
		public Margins()
			: this(0, 0, 0, 0)
		{
		}

		public Margins(int aLeft, int aTop, int aRight, int aBottom)
		{
			this.Initialize(aLeft, aTop, aRight, aBottom);
		}

		/// <summary>
		/// Copies only the other instance's defaults; its current values are not carried over.
		/// </summary>
		public Margins(Margins aMargins)
			: this(aMargins.defaultLeft, aMargins.defaultTop, aMargins.defaultRight, aMargins.defaultBottom)
		{
		}

		/// <summary>
		/// Static, so changing it rescales every Margins instance at its next read; no event is
		/// raised.
		/// </summary>
		private static SizeF scaleFactor = new SizeF(1, 1);

		public static SizeF ScaleFactor
		{
			get
			{
				return Margins.scaleFactor;
			}
			set
			{
				Margins.scaleFactor = value;
			}
		}

		/// <summary>
		/// Defaults are written first, then the current values go through the setters; on a new
		/// instance the fields start at 0, so zero or negative arguments leave them at 0 and raise
		/// nothing.
		/// </summary>
		private void Initialize(int aLeft, int aTop, int aRight, int aBottom)
		{
			this.defaultBottom = aBottom;
			this.defaultLeft = aLeft;
			this.defaultRight = aRight;
			this.defaultTop = aTop;
			this.Left = aLeft;
			this.Top = aTop;
			this.Right = aRight;
			this.Bottom = aBottom;
		}

		/// <summary>
		/// Getter example: a stored 10 with ScaleFactor.Width 1.33 gives 13.3, truncated to 13.
		/// </summary>
		public int Left
		{
			get
			{
				return (int) (((float) this.left) * Margins.scaleFactor.Width);
			}
			// The setter works on the unscaled field: value is compared with it, negatives become
			// 0, and the event fires only when the field actually changes. For example, 5 then -3
			// stores 0 and fires, while 0 then -3 returns without firing.
			set
			{
				if (value != this.left)
				{
					if ((this.left == 0) && (value <= 0))
					{
						return;
					}
					if (value > 0)
					{
						this.left = value;
					}
					else
					{
						this.left = 0;
					}
					this.OnPropertyChanged(new PropertyChangedEventArgs(PropertyNameTable.GetString(-246023091)));
				}
			}
		}

		/// <summary>
		/// Compares the scaled Left with the unscaled default, so the result depends on
		/// ScaleFactor.
		/// </summary>
		protected virtual bool ShouldSerializeLeft()
		{
			return (this.Left != this.defaultLeft);
		}

		/// <summary>
		/// Restores the unscaled default through the setter, raising PropertyChanged if the field
		/// changes.
		/// </summary>
		protected virtual void ResetLeft()
		{
			this.Left = this.defaultLeft;
		}

		/// <summary>
		/// Same rules as Left, scaled by ScaleFactor.Width.
		/// </summary>
		public int Right
		{
			get
			{
				return (int) (((float) this.right) * Margins.scaleFactor.Width);
			}
			set
			{
				if (value != this.right)
				{
					if ((this.right == 0) && (value <= 0))
					{
						return;
					}
					if (value > 0)
					{
						this.right = value;
					}
					else
					{
						this.right = 0;
					}
					this.OnPropertyChanged(new PropertyChangedEventArgs(PropertyNameTable.GetString(-246023046)));
				}
			}
		}

		protected virtual bool ShouldSerializeRight()
		{
			return (this.Right != this.defaultRight);
		}

		protected virtual void ResetRight()
		{
			this.Right = this.defaultRight;
		}

		/// <summary>
		/// Same rules as Left, but scaled by ScaleFactor.Height, as Bottom is.
		/// </summary>
		public int Top
		{
			get
			{
				return (int) (((float) this.top) * Margins.scaleFactor.Height);
			}
			set
			{
				if (value != this.top)
				{
					if ((this.top == 0) && (value <= 0))
					{
						return;
					}
					if (value > 0)
					{
						this.top = value;
					}
					else
					{
						this.top = 0;
					}
					this.OnPropertyChanged(new PropertyChangedEventArgs(PropertyNameTable.GetString(-246023050)));
				}
			}
		}

		protected virtual bool ShouldSerializeTop()
		{
			return (this.Top != this.defaultTop);
		}

		protected virtual void ResetTop()
		{
			this.Top = this.defaultTop;
		}

		public int Bottom
		{
			get
			{
				return (int) (((float) this.bottom) * Margins.scaleFactor.Height);
			}
			set
			{
				if (value != this.bottom)
				{
					if ((this.bottom == 0) && (value <= 0))
					{
						return;
					}
					if (value > 0)
					{
						this.bottom = value;
					}
					else
					{
						this.bottom = 0;
					}
					this.OnPropertyChanged(new PropertyChangedEventArgs(PropertyNameTable.GetString(-246023060)));
				}
			}
		}

		protected virtual bool ShouldSerializeBottom()
		{
			return (this.Bottom != this.defaultBottom);
		}

		protected virtual void ResetBottom()
		{
			this.Bottom = this.defaultBottom;
		}

		/// <summary>
		/// Lists the scaled values in the order Bottom, Left, Right, Top, separated by one string
		/// from PropertyNameTable.
		/// </summary>
		public override string ToString()
		{
			return (this.Bottom.ToString() + PropertyNameTable.GetString(-246022753)) + this.Left.ToString() + PropertyNameTable.GetString(-246022753) + this.Right.ToString() + PropertyNameTable.GetString(-246022753) + this.Top.ToString();
		}

		/// <summary>
		/// Compares the scaled values; any argument that is not a Margins falls back to
		/// object.Equals.
		/// </summary>
		public override bool Equals(object obj)
		{
			if (obj is Margins)
			{
				Margins margins = obj as Margins;
				return ((((margins.Bottom == this.Bottom) && (margins.Top == this.Top)) && (margins.Left == this.Left)) && (margins.Right == this.Right));
			}
			return base.Equals(obj);
		}

		public event PropertyChangedEventHandler PropertyChanged 
        {
            // Synchronized locks on the instance, so add and remove calls on the same Margins run
            // one at a time.
            [MethodImpl(MethodImplOptions.Synchronized)]
            add {
                this.propertyChanged += value;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove {
                this.propertyChanged -= value;
            }
        }
        
        
        /// <summary>
        /// Does nothing when no handler is attached.
        /// </summary>
        protected virtual void OnPropertyChanged(PropertyChangedEventArgs e)
		{
			if (this.propertyChanged != null)
			{
				propertyChanged(this, e);
			}
		}

		/// <summary>
		/// The copy gets the same defaults and stored values but none of the PropertyChanged
		/// handlers.
		/// </summary>
		public virtual object Clone()
		{
			// The fields hold unscaled values, so the copy takes them as they are and is scaled
			// once when read, just like the original.
			Margins margins = new Margins(this.defaultLeft, this.defaultTop, this.defaultRight, this.defaultBottom);
			margins.Left = this.left;
			margins.Right = this.right;
			margins.Top = this.top;
			margins.Bottom = this.bottom;
			return margins;
		}
	}
}
