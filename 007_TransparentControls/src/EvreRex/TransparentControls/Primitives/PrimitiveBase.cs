/*
 * Base class for drawable shapes nested inside a control. Each primitive stores its rectangle in
 * unscaled units and converts through HardwareParameters.ScaleFactor on every read and write, and
 * it owns a collection of child primitives. Property setters raise Changed only when the value
 * really differs, and any change the children report is forwarded as this primitive's own Changed.
 * Resizing flows downward: a new Bounds size or a parent resize passes the size delta to
 * Children.ResizeItems. Draw clips to the primitive's rectangle, lets the subclass render through
 * DrawContent, and then draws the children offset from it.
 */
using EvreRex.Common;
using HardwareParameters = EvreRex.Common.HardwareParameters;
using EvreRex.Common.Drawing;
using System;
using System.ComponentModel;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Windows.Forms;

namespace EvreRex.TransparentControls.Primitives
{
	public abstract class PrimitiveBase : IGraphicsElement
	{
		private string name;

		private Size defaultSize = new Size(50, 50);

		private Point defaultLocation = new Point(0, 0);

		private AnchorStyles anchorStyles;

		/// <summary>
		/// Rectangle in unscaled units. Only GetAbsoluteBounds and SetAbsoluteBounds touch it, so
		/// every public value is in scaled device units.
		/// </summary>
		private RectangleF defaultBounds;

		private Color color = Color.Black;

		private EventHandler changed;

		private PrimitiveBaseCollection children = new PrimitiveBaseCollection();

		public string Name
		{
			get
			{
				return this.name;
			}
			set
			{
				this.name = value;
			}
		}

		public AnchorStyles Anchor
		{
			get
			{
				return this.anchorStyles;
			}
			set
			{
				if (this.anchorStyles != value)
				{
					this.anchorStyles = value;
					this.OnChanged(global::System.EventArgs.Empty);
				}
			}
		}

		public Rectangle Bounds
		{
			get
			{
				RectangleF item = this.GetAbsoluteBounds();
				// Each float is truncated toward zero by the int cast, so a scaled width of 74.9
				// is reported as 74.
				return new Rectangle((int)item.X, (int)this.GetAbsoluteBounds().Y, (int)this.GetAbsoluteBounds().Width, (int)this.GetAbsoluteBounds().Height);
			}
			set
			{
				// The comparison uses the truncated current values, so assigning the current
				// integer Bounds changes nothing and raises no event.
				if (value.X != (int)this.GetAbsoluteBounds().X || value.Y != (int)this.GetAbsoluteBounds().Y || value.Width != (int)this.GetAbsoluteBounds().Width || value.Height != (int)this.GetAbsoluteBounds().Height)
				{
					// Children are resized by the size delta before the new rectangle is stored. A
					// width going from 50 to 80 gives dW = 30 for ResizeItems.
					float dW = (float)value.Width - this.GetAbsoluteBounds().Width;
					float dH = (float)value.Height - this.GetAbsoluteBounds().Height;
					if (dW != 0f || dH != 0f)
					{
						this.Children.ResizeItems(dW, dH);
					}
					this.SetAbsoluteBounds(new RectangleF((float)value.X, (float)value.Y, (float)value.Width, (float)value.Height));
					this.OnChanged(global::System.EventArgs.Empty);
				}
			}
		}

		public Color Color
		{
			get
			{
				return this.color;
			}
			set
			{
				if (this.color != value)
				{
					this.color = value;
					this.OnChanged(global::System.EventArgs.Empty);
				}
			}
		}

		/// <summary>
		/// The Synchronized accessors lock on this instance while handlers are combined or removed,
		/// so concurrent subscriptions cannot overwrite each other's delegate.
		/// </summary>
		public event EventHandler Changed
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				this.changed = (EventHandler)global::System.Delegate.Combine(this.changed, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				this.changed = (EventHandler)global::System.Delegate.Remove(this.changed, value);
			}
		}

		public PrimitiveBaseCollection Children
		{
			get
			{
				return this.children;
			}
		}

		public PrimitiveBase()
		{
			// Forwards any PropertyChanged from the child collection as this primitive's Changed,
			// so listeners on this primitive also hear about changes to its children.
			if (this.Children != null)
			{
				this.Children.PropertyChanged += new PropertyChangedEventHandler(delegate(object delegateSender, PropertyChangedEventArgs propertyChangedEventArgs)
				{
					this.OnChanged(global::System.EventArgs.Empty);
				});
			}
			// Starts at the 50 by 50 default at the origin, given in scaled units and converted to
			// unscaled storage.
			this.SetAbsoluteBounds(new RectangleF((float)this.defaultLocation.X, (float)this.defaultLocation.Y, (float)this.defaultSize.Width, (float)this.defaultSize.Height));
		}

		/// <summary>
		/// Follows the ShouldSerializeX/ResetX naming pattern that System.ComponentModel designers
		/// find by reflection. Name is written only when it is non-empty.
		/// </summary>
		protected virtual bool ShouldSerializeName()
		{
			return !string.IsNullOrEmpty(this.Name);
		}

		/// <summary>
		/// Multiplies position and size by the factor, then scales the children the same way. A
		/// factor of (2, 0.5) turns (10, 10, 40, 40) into (20, 5, 80, 20).
		/// </summary>
		public virtual void ScalePrimitive(SizeF scaleFactor)
		{
			this.SetAbsoluteBounds(new RectangleF(this.GetAbsoluteBounds().X * scaleFactor.Width, this.GetAbsoluteBounds().Y * scaleFactor.Height, this.GetAbsoluteBounds().Width * scaleFactor.Width, this.GetAbsoluteBounds().Height * scaleFactor.Height));
			this.Children.ScaleItems(scaleFactor);
		}

		/// <summary>
		/// Applies a parent's size change according to Anchor. Anchored on both sides, the size
		/// grows by the delta. Anchored on neither, the position moves by half of it. Anchored only
		/// on the far side, the position moves by all of it. Anchored only on the near side,
		/// nothing changes. For dW = 20: Left|Right widens by 20, no horizontal anchor shifts X by
		/// 10, and Right alone shifts X by 20.
		/// </summary>
		public void ParentResized(float dW, float dH)
		{
			float x = this.GetAbsoluteBounds().X;
			float y = this.GetAbsoluteBounds().Y;
			float width = this.GetAbsoluteBounds().Width;
			float height = this.GetAbsoluteBounds().Height;
			if ((this.Anchor & AnchorStyles.Left) != 0 && (this.Anchor & AnchorStyles.Right) != 0)
			{
				width = this.GetAbsoluteBounds().Width + dW;
			}
			if ((this.Anchor & AnchorStyles.Left) == 0 && (this.Anchor & AnchorStyles.Right) == 0)
			{
				x = this.GetAbsoluteBounds().X + dW / 2f;
			}
			if ((this.Anchor & AnchorStyles.Left) == 0 && (this.Anchor & AnchorStyles.Right) != 0)
			{
				x = this.GetAbsoluteBounds().X + dW;
			}
			if ((this.Anchor & AnchorStyles.Top) != 0 && (this.Anchor & AnchorStyles.Bottom) != 0)
			{
				height = this.GetAbsoluteBounds().Height + dH;
			}
			if ((this.Anchor & AnchorStyles.Top) == 0 && (this.Anchor & AnchorStyles.Bottom) == 0)
			{
				y = this.GetAbsoluteBounds().Y + dH / 2f;
			}
			if ((this.Anchor & AnchorStyles.Top) == 0 && (this.Anchor & AnchorStyles.Bottom) != 0)
			{
				y = this.GetAbsoluteBounds().Y + dH;
			}
			// Only the size change applied here is passed on, so the children of a primitive that
			// only moved get a zero delta.
			float dW2 = width - this.GetAbsoluteBounds().Width;
			float dH2 = height - this.GetAbsoluteBounds().Height;
			this.SetAbsoluteBounds(new RectangleF(x, y, width, height));
			this.Children.ResizeItems(dW2, dH2);
		}

		protected virtual bool ShouldSerializeAnchor()
		{
			// Anchor is serialized only when it is not None, which is the value ResetAnchor
			// restores.
			return this.Anchor != AnchorStyles.None;
		}

		protected virtual void ResetAnchor()
		{
			this.Anchor = AnchorStyles.None;
		}

		/// <summary>
		/// Converts the stored unscaled bounds to device units by multiplying by the current scale.
		/// At a scale of 1.5, a stored width of 50 reads as 75.
		/// </summary>
		private RectangleF GetAbsoluteBounds()
		{
			return new RectangleF(this.defaultBounds.X * HardwareParameters.ScaleFactor.ScaleDimensions.Width, this.defaultBounds.Y * HardwareParameters.ScaleFactor.ScaleDimensions.Height, this.defaultBounds.Width * HardwareParameters.ScaleFactor.ScaleDimensions.Width, this.defaultBounds.Height * HardwareParameters.ScaleFactor.ScaleDimensions.Height);
		}

		/// <summary>
		/// Inverse of GetAbsoluteBounds: it divides by the current scale, so writing 75 at scale
		/// 1.5 stores 50, and a later change of scale moves the primitive proportionally.
		/// </summary>
		private void SetAbsoluteBounds(RectangleF absoluteBounds)
		{
			this.defaultBounds = new RectangleF(absoluteBounds.X / HardwareParameters.ScaleFactor.ScaleDimensions.Width, absoluteBounds.Y / HardwareParameters.ScaleFactor.ScaleDimensions.Height, absoluteBounds.Width / HardwareParameters.ScaleFactor.ScaleDimensions.Width, absoluteBounds.Height / HardwareParameters.ScaleFactor.ScaleDimensions.Height);
		}

		protected virtual bool ShouldSerializeBounds()
		{
			// Compares the current scaled integer bounds with the 50 by 50 default at the origin.
			Rectangle bounds = this.Bounds;
			return bounds.Location != this.defaultLocation || this.Bounds.Size != this.defaultSize;
		}

		protected virtual void ResetBounds()
		{
			// Goes through the Bounds setter, so children are resized and Changed fires when the
			// rectangle differed.
			this.Bounds = new Rectangle(this.defaultLocation.X, this.defaultLocation.Y, this.defaultSize.Width, this.defaultSize.Height);
		}

		protected virtual bool ShouldSerializeSize()
		{
			// Always false, so a designer never writes a separate Size value.
			return false;
		}

		protected virtual bool ShouldSerializeColor()
		{
			// Black is the field default, so only non-black colors are written. ResetColor
			// restores black through the setter and raises Changed when the color differed.
			return !this.Color.Equals(Color.Black);
		}

		protected virtual void ResetColor()
		{
			this.Color = Color.Black;
		}

		/// <summary>
		/// Handlers run on the calling thread with this primitive as sender. Nothing happens when
		/// no handler is attached.
		/// </summary>
		protected virtual void OnChanged(global::System.EventArgs eventArgs)
		{
			if (this.changed != null)
			{
				this.changed(this, eventArgs);
			}
		}

		protected abstract void DrawContent(Graphics graphics, Color color, Rectangle actualGfxBounds);

		public void Draw(Graphics graphics, Point parentOffset)
		{
			// The drawing rectangle is one pixel narrower and shorter than the clip, so outlines
			// on its right and bottom edges stay inside it. A 50 by 50 primitive at offset (0,0)
			// draws within (0,0,49,49).
			Rectangle myGfxBounds = new Rectangle(parentOffset.X + this.Bounds.X, parentOffset.Y + this.Bounds.Y, this.Bounds.Width - 1, this.Bounds.Height - 1);
			Rectangle rect = new Rectangle(parentOffset.X + this.Bounds.X, parentOffset.Y + this.Bounds.Y, this.Bounds.Width, this.Bounds.Height);
			Region region = new Region(rect);
			try
			{
				// Replaces any clip already set on the graphics object with this primitive's full
				// rectangle.
				graphics.Clip = region;
				this.DrawContent(graphics, this.Color, myGfxBounds);
				// Children receive this primitive's top-left corner as their offset, so their
				// Bounds are relative to it.
				this.Children.Draw(graphics, new Point(myGfxBounds.X, myGfxBounds.Y));
				graphics.ResetClip();
			}
			finally
			{
				// The Region is released whether drawing succeeds or throws.
				region.Dispose();
			}
		}
	}
}
