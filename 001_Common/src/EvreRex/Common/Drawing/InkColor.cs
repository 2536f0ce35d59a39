using System;
using System.ComponentModel;
using System.Drawing;

namespace EvreRex.Common.Drawing
{
	/// <summary>
	/// The four colours of a gradient: Color1 starts it and Color4 ends it. Color2 and Color3 are
	/// the middle stops; left Empty, the gradient runs from Color1 to Color4 alone.
	/// </summary>
	public class InkColor : INotifyPropertyChanged
	{
		private Color color1;
		private Color color2;
		private Color color3;
		private Color color4;

		/// <summary>
		/// Raised when one of the four colours changes.
		/// </summary>
		public event PropertyChangedEventHandler PropertyChanged;

		/// <summary>
		/// Creates a gradient with all four colours Empty.
		/// </summary>
		public InkColor()
			: this(Color.Empty, Color.Empty, Color.Empty, Color.Empty)
		{
		}

		/// <summary>
		/// Creates a copy of another gradient's colours.
		/// </summary>
		public InkColor(InkColor source)
			: this(source.Color1, source.Color2, source.Color3, source.Color4)
		{
		}

		/// <summary>
		/// Creates a gradient from its four colours.
		/// </summary>
		public InkColor(Color aColor1, Color aColor2, Color aColor3, Color aColor4)
		{
			this.color1 = aColor1;
			this.color2 = aColor2;
			this.color3 = aColor3;
			this.color4 = aColor4;
		}

		/// <summary>
		/// The start colour.
		/// </summary>
		public Color Color1
		{
			get { return this.color1; }
			set { this.SetColor(ref this.color1, value, "Color1"); }
		}

		/// <summary>
		/// The first middle colour; Empty leaves it out.
		/// </summary>
		public Color Color2
		{
			get { return this.color2; }
			set { this.SetColor(ref this.color2, value, "Color2"); }
		}

		/// <summary>
		/// The second middle colour; Empty leaves it out.
		/// </summary>
		public Color Color3
		{
			get { return this.color3; }
			set { this.SetColor(ref this.color3, value, "Color3"); }
		}

		/// <summary>
		/// The end colour.
		/// </summary>
		public Color Color4
		{
			get { return this.color4; }
			set { this.SetColor(ref this.color4, value, "Color4"); }
		}

		/// <summary>
		/// Sets all four colours at once.
		/// </summary>
		public void SetDefaultValues(Color aColor1, Color aColor2, Color aColor3, Color aColor4)
		{
			this.Color1 = aColor1;
			this.Color2 = aColor2;
			this.Color3 = aColor3;
			this.Color4 = aColor4;
		}

		private void SetColor(ref Color field, Color value, string propertyName)
		{
			if (field != value)
			{
				field = value;
				PropertyChangedEventHandler handler = this.PropertyChanged;
				if (handler != null)
				{
					handler(this, new PropertyChangedEventArgs(propertyName));
				}
			}
		}
	}

	/// <summary>
	/// One stop of a gradient: a colour at a position from 0 (start) to 100 (end).
	/// </summary>
	public class InkPosition
	{
		/// <summary>
		/// Creates a stop.
		/// </summary>
		public InkPosition(int aPosition, Color aColor)
		{
			this.Position = aPosition;
			this.Color = aColor;
		}

		/// <summary>
		/// Position in percent of the gradient's length.
		/// </summary>
		public int Position { get; set; }

		/// <summary>
		/// The colour at this position.
		/// </summary>
		public Color Color { get; set; }
	}
}
