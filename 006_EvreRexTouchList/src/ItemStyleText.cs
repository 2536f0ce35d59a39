/*
 * Draws one text cell of a touch-list row from a style that holds a font, a colour, a wrap flag
 * and an optional format string. Draw picks the text from the row item's data (converter, string,
 * format or ToString), sets clipping, shifts by the row item's Offset and hands the text to
 * DrawText. DrawText either wraps through TextWrapper or draws one unwrapped line with a
 * StringFormat built from Alignment. Setters report changes through the inherited
 * OnPropertyChanged, and the static DisposeFont decides whether replaced or released fonts are
 * disposed here.
 */
using System;

using System.Drawing;
using System.Drawing.Text;

using EvreRex.Common;
using EvreRex.Common.TextRenderer;

namespace EvreRex.TouchList
{
	public class ItemStyleText : ItemStyle
	{
		private Font fDisplayFont;
		/// <summary>
		/// Once true, the Font getter throws ObjectDisposedException, so DrawText also throws after
		/// disposal.
		/// </summary>
		private bool m_bDisposed;

		/// <summary>
		/// When set, it takes precedence over every other way Draw turns row data into text,
		/// including FormatString.
		/// </summary>
		public Converter<object, string> Converter;

		public Font Font
		{
			get
			{
				if (m_bDisposed)
					throw new ObjectDisposedException("ItemStyleText");
				return fDisplayFont;
			}

			set
			{
				// The old font is disposed when the shared DisposeFont flag is true, so a font
				// handed in earlier must not be used elsewhere after being replaced unless
				// DisposeFont is false.
				if (fDisplayFont != value)
				{
					if (fDisplayFont != null && DisposeFont)
					{
						fDisplayFont.Dispose();
						fDisplayFont = null;
					}

					fDisplayFont = value;
					OnPropertyChanged(new System.ComponentModel.PropertyChangedEventArgs("Font"));
				}
			}
		}

		/// <summary>
		/// The ShouldSerializeX and ResetX pairs follow the Windows Forms designer naming
		/// convention; the font is written only when its name, size or style differs from the
		/// static defaults below.
		/// </summary>
		protected virtual bool ShouldSerializeFont()
		{
			// Don't serialize if the value is set to default
			return Font != null && (Font.Name != fFontName || Font.Size != fFontSize || Font.Style != fFontStyle);
		}



		/// <summary>
		/// Static defaults shared by every instance; the default constructor, ResetFont and
		/// ShouldSerializeFont all build from or compare against them.
		/// </summary>
		static string fFontName = "Microsoft Sans Serif";
		static float fFontSize = 8;
		static System.Drawing.FontStyle fFontStyle = System.Drawing.FontStyle.Regular;

		protected virtual void ResetFont()
		{
			// Goes through the setter, so the current font is disposed if DisposeFont allows.
			Font = new Font(fFontName, fFontSize, fFontStyle);
		}


		private Color fForeColor = SystemColors.ControlText;

		public Color ForeColor
		{
			get { return fForeColor; }
			set
			{
				if (fForeColor != value)
				{
					fForeColor = value;
					OnPropertyChanged(new System.ComponentModel.PropertyChangedEventArgs("ForeColor"));
				}
			}
		}

		protected virtual bool ShouldSerializeForeColor()
		{
			// Don't serialize if the value is set to default
			return ForeColor != SystemColors.ControlText;
		}

		protected virtual void ResetForeColor()
		{
			ForeColor = SystemColors.ControlText;
		}


		private bool fTextWrapEnabled = true;

		public bool TextWrapEnabled
		{
			get { return fTextWrapEnabled; }
			// Raises PropertyChanged on every assignment, even when the value is unchanged.
			set {
				fTextWrapEnabled = value;
				OnPropertyChanged(new System.ComponentModel.PropertyChangedEventArgs("TextWrapEnabled"));
			}
		}

		/// <summary>
		/// Written only when false, since true is the default.
		/// </summary>
		protected virtual bool ShouldSerializeTextWrapEnabled()
		{
			return !TextWrapEnabled;
		}


		protected virtual void ResetTextWrapEnabled()
		{
			TextWrapEnabled = true;
		}



		private string fFormatString = string.Empty;

		public string FormatString
		{
			get { return fFormatString; }
			// Unlike the other properties, assigning it raises no PropertyChanged.
			set
			{
				fFormatString = value;
			}
		}

        protected virtual bool ShouldSerializeFormatString()
		{
			return !string.Empty.Equals(FormatString);
		}

		protected virtual void ResetFormatString()
		{
			FormatString = string.Empty;
		}

		
		public ItemStyleText()
		{
			// The copy constructor does not run this, so there Font starts null and the setter has
			// nothing to dispose.
			fDisplayFont = new Font(fFontName, fFontSize, fFontStyle);
		}

		public ItemStyleText(ItemStyleText original):
		base(original)
		{
			// A new Font built from name, size and style gives the copy its own instance, so
			// disposing one style never disposes the other's font.
			this.Font = new Font(original.Font.Name, original.Font.Size, original.Font.Style);
			this.ForeColor = original.ForeColor;
			this.FormatString = original.FormatString;
			this.TextWrapEnabled = original.TextWrapEnabled;
			this.DisplayMember = original.DisplayMember;
		}

		/// <summary>
		/// The font is released only on explicit disposal and only when DisposeFont is true; a
		/// second call skips straight to the base.
		/// </summary>
		protected override void Dispose(bool bDisposing)
		{
			if (!m_bDisposed)
			{
				if (bDisposing && fDisplayFont != null && DisposeFont)
				{
					fDisplayFont.Dispose();
					fDisplayFont = null;
				}

				// Indicate that the instance has been disposed.
				m_bDisposed = true;
			}

			base.Dispose(bDisposing);
		}


		/// <summary>
		/// Static, so one setting governs all ItemStyleText instances; ItemStyleToString keeps a
		/// separate flag of its own.
		/// </summary>
		private static bool fDisposeFont = true;

		public static bool DisposeFont
		{
			get
			{
				return fDisposeFont;
			}

			set
			{
				fDisposeFont = value;
			}
		}

		/// <summary>
		/// Draws the style's Name in place of data so the layout is visible at design time.
		/// </summary>
		public override void DrawInDesigner(Graphics gr, Point anOffset)
		{
			FillItemBackground(gr, anOffset);

			base.DrawInDesigner(gr, anOffset);
			DrawText(gr, Name, anOffset);
		}


		public override void Draw(Graphics gr, RowItem rowItem, Point offset, bool pressed)
		{
			FillItemBackground(gr, offset);

			// Name is the fallback when there is no row item or its Data is null.
			string text = Name;
			if (rowItem != null && rowItem.Data != null)
			{
				try{
				// Order of choice: Converter, then a string drawn as is, then Data used as its own
				// format provider, then FormatString with the current culture, then ToString. For
				// example Data 3.14159 (a double, not an IFormatProvider) with FormatString
				// "{0:N2}" reaches the fourth branch and gives "3.14" in a culture that uses a
				// period.
				if (Converter != null)
				{
					text = Converter.Invoke(rowItem.Data);
				}
				else if (rowItem.Data is String)
				{
					text = rowItem.Data as String;
				}
				else if (rowItem.Data is IFormatProvider && !String.IsNullOrEmpty(FormatString))
				{
					IFormatProvider provider = rowItem.Data as IFormatProvider;
					string format = FormatString;
					text = string.Format(provider, format, rowItem.Data);
				}
				else if (FormatString != null && FormatString != string.Empty)
				{
					text = string.Format(FormatString, rowItem.Data);
				}
				else
					text = rowItem.Data.ToString();
				}
				catch (FormatException )
				{
					// The new message carries the style's Name, which identifies the style whose
					// FormatString is bad.
					throw new FormatException(string.Format("There is a bad format in itemstyletext. This format uses to draw itemstyletext, format = {0}", Name));
				}
			}

			// Clipping is set and restored around the text alone; the background above and
			// base.Draw below run outside it.
			StoreAndSetClipping(gr, offset);

			// The row item's Offset is subtracted, so an Offset of (10, 0) draws the text 10
			// pixels left of the item's bounds.
			Point offsetPoint = rowItem != null ? new Point(offset.X - rowItem.Offset.X, offset.Y - rowItem.Offset.Y) : offset;
			DrawText(gr, text, offsetPoint);
			RestoreClipping(gr);

			base.Draw(gr, rowItem, offset, pressed);
		}

		internal void DrawText(Graphics e, string s, Point offset)
		{
			string text = s;

			// A null font or null or empty text draws nothing.
			if (this.Font == null || text == null || text.Length == 0)
				return;

			if (this.TextWrapEnabled)
			{
				TextWrapper.DrawText(e, new Rectangle(this.Bounds.X + offset.X,
					this.Bounds.Y + offset.Y,
					this.Bounds.Width,
					this.Bounds.Height),
					text,
					this.Font,
					this.ForeColor,
					this.Alignment);

			}
			else
			{
				// The StringFormat is created per call and disposed in the finally block; the
				// brush comes from the shared PenBrushUtils cache and so is not disposed.
				StringFormat sf = GetStringFormat();
				try
				{
					// Assigning NoWrap replaces all format flags rather than adding one;
					// GetStringFormat sets none, so nothing else is dropped.
					sf.FormatFlags = StringFormatFlags.NoWrap;

					SolidBrush brush = PenBrushUtils.GetSolidBrush(this.ForeColor);

					e.DrawString(text, this.Font, brush, new Rectangle(this.Bounds.X + offset.X,
						this.Bounds.Y + offset.Y,
						this.Bounds.Width,
						this.Bounds.Height),
						sf);
				}
				finally
				{
					if (sf != null)
						sf.Dispose();
				}
			}
		}

		/// <summary>
		/// Maps the nine-way Alignment onto horizontal Alignment and vertical LineAlignment; any
		/// other value leaves both at Near, that is top left. The caller owns and must dispose the
		/// result.
		/// </summary>
		protected StringFormat GetStringFormat()
		{
			StringFormat result = new StringFormat();

			switch (this.Alignment)
			{
				case EvreRex.Common.Layout.Alignment.TopLeft:
					result.LineAlignment = StringAlignment.Near;
					result.Alignment = StringAlignment.Near;
					break;

				case EvreRex.Common.Layout.Alignment.TopCenter:
					result.LineAlignment = StringAlignment.Near;
					result.Alignment = StringAlignment.Center;
					break;

				case EvreRex.Common.Layout.Alignment.TopRight:
					result.LineAlignment = StringAlignment.Near;
					result.Alignment = StringAlignment.Far;
					break;

				case EvreRex.Common.Layout.Alignment.MiddleLeft:
					result.LineAlignment = StringAlignment.Center;
					result.Alignment = StringAlignment.Near;
					break;

				case EvreRex.Common.Layout.Alignment.MiddleCenter:
					result.LineAlignment = StringAlignment.Center;
					result.Alignment = StringAlignment.Center;
					break;

				case EvreRex.Common.Layout.Alignment.MiddleRight:
					result.LineAlignment = StringAlignment.Center;
					result.Alignment = StringAlignment.Far;
					break;

				case EvreRex.Common.Layout.Alignment.BottomLeft:
					result.LineAlignment = StringAlignment.Far;
					result.Alignment = StringAlignment.Near;
					break;

				case EvreRex.Common.Layout.Alignment.BottomCenter:
					result.LineAlignment = StringAlignment.Far;
					result.Alignment = StringAlignment.Center;
					break;

				case EvreRex.Common.Layout.Alignment.BottomRight:
					result.LineAlignment = StringAlignment.Far;
					result.Alignment = StringAlignment.Far;
					break;
			}

			return result;
		}

		/// <summary>
		/// Goes through the copy constructor, so the clone has its own font.
		/// </summary>
		public override object Clone()
		{
			return new ItemStyleText(this);
		}

	}
}
