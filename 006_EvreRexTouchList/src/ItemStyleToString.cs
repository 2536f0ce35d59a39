/*
 * Draws a row item's data as text by calling ToString on it, optionally passing the result through
 * a composite format string, and wraps long text with its own word-wrapping routine. Draw builds
 * the string and calls DrawText, which either sends it to DrawAndWrapText or draws one unwrapped
 * line. In the wrapped path WrapText splits the text at line breaks and Wrap breaks each piece
 * into measured words. The StringFormat from GetStringFormat carries the alignment into both
 * paths. Fonts are disposed on replacement and disposal according to a static DisposeFont flag
 * that is separate from ItemStyleText's.
 */
using System;
using System.Collections.Generic;

using System.Drawing;
using System.Drawing.Text;

using EvreRex.Common;
using EvreRex.Common.TextRenderer;


namespace EvreRex.TouchList
{
	public class ItemStyleToString : ItemStyle
	{
		private bool m_bDisposed;
        /// <summary>
        /// Each instance starts with its own 8pt Regular font; the copy constructor replaces it
        /// through the setter, which disposes this initial font when DisposeFont is true.
        /// </summary>
        private Font fDisplayFont = new Font("Microsoft Sans Serif", 8.0f, FontStyle.Regular);

		public Font Font
		{
			get
			{
				return fDisplayFont;
			}

			set
			{
				if (fDisplayFont != value)
				{
					// Disposes the old font only when DisposeFont allows it.
					if (fDisplayFont != null && fDisposeFont)
					{
						fDisplayFont.Dispose();
					}

					fDisplayFont = value;
					OnPropertyChanged(new System.ComponentModel.PropertyChangedEventArgs("Font"));
				}
			}
		}


		/// <summary>
		/// Only size and style are compared with 8pt Regular, so a font that differs only in family
		/// name is not written.
		/// </summary>
		protected virtual bool ShouldSerializeFont()
		{
			// Don't serialize if the value is set to default
			return fDisplayFont != null && (fDisplayFont.Size != 8.0f || fDisplayFont.Style != FontStyle.Regular);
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
            return fForeColor != SystemColors.ControlText;
		}


		private bool fTextWrapEnabled= true;

		public bool TextWrapEnabled
		{
			get { return fTextWrapEnabled; }
			set {
				fTextWrapEnabled = value;
				OnPropertyChanged(new System.ComponentModel.PropertyChangedEventArgs("TextWrapEnabled"));
			}
		}


		/// <summary>
		/// Written only when wrapping is turned off.
		/// </summary>
		protected virtual bool ShouldSerializeTextWrapEnabled()
		{
			return !fTextWrapEnabled;
		}

		private string fFormatString = string.Empty;

		public string FormatString
		{
			get { return fFormatString; }
			set
			{
				// Assigning it raises no PropertyChanged.
				fFormatString = value;
			}
		}

        protected virtual bool ShouldSerializeFormatString()
		{
			return !string.Empty.Equals(fFormatString);
		}


		public ItemStyleToString()
		{
		}

		public ItemStyleToString(ItemStyleToString original):
		base(original)
		{
			this.DisplayMember = original.DisplayMember;
			// Font.Clone gives the copy its own font object, so disposing either style leaves the
			// other's font intact.
			this.Font = (Font)original.Font.Clone();
			this.ForeColor = original.ForeColor;
			this.FormatString = original.FormatString;
			this.TextWrapEnabled = original.TextWrapEnabled;
		}

		/// <summary>
		/// The font is released only on explicit disposal and when DisposeFont is true; afterwards
		/// Font returns null and DrawText draws nothing.
		/// </summary>
		protected override void Dispose(bool bDisposing)
		{
			if (!m_bDisposed)
			{
				if (bDisposing && fDisplayFont != null && fDisposeFont)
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
		/// Static and shared by all ItemStyleToString instances; set it to false when fonts are
		/// owned and disposed elsewhere.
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

		public override void DrawInDesigner(Graphics gr, Point anOffset)
		{
			FillItemBackground(gr, anOffset);
			base.DrawInDesigner(gr, anOffset);
			DrawText(gr, Name, anOffset);
		}


		public override void Draw(Graphics gr, RowItem rowItem, Point offset, bool pressed)
		{
			FillItemBackground(gr, offset);
			// Name is used when there is no row item or no data, and the format below is applied
			// to either.
			string text = Name;
			if (rowItem != null && rowItem.Data != null)
			{
				text = rowItem.Data.ToString();
			}

			// The format receives the already converted string, so "Qty: {0}" with data 5 gives
			// "Qty: 5", while numeric specifiers such as {0:N2} have no effect on a string
			// argument.
			if (!string.Empty.Equals(fFormatString))
				{
					try{
				text = string.Format(fFormatString, text);
					}
					catch (FormatException)
					{
						// A bad format string skips the whole cell: neither the text nor base.Draw
						// is drawn, and no exception reaches the caller.
						return;
					}
			}

			  // Unlike ItemStyleText, the row item's Offset is not applied here.
			  DrawText(gr, text, offset);

			base.Draw(gr, rowItem, offset, pressed);
		}

		internal void DrawText(Graphics e, string s, Point offset)
		{
			string text = s;

			if (this.fDisplayFont == null || text == null || text.Length == 0)
				return;

			
			// One StringFormat serves both paths and is disposed after drawing.
			StringFormat sf = GetStringFormat();

			if (fTextWrapEnabled)
			{
				// Each wrapped line is drawn with sf, so its Alignment places lines horizontally
				// and its LineAlignment places the block vertically.
				DrawAndWrapText(e, fDisplayFont, text, new Rectangle(this.Bounds.X + offset.X,
					this.Bounds.Y + offset.Y,
					this.Bounds.Width,
					this.Bounds.Height),
					sf);
			}else
			{
				sf.FormatFlags = StringFormatFlags.NoWrap;

				// The cached brush is shared and is not disposed; DrawAndWrapText creates and
				// disposes its own brush instead.
				SolidBrush brush = PenBrushUtils.GetSolidBrush(this.fForeColor);

				e.DrawString(text, this.fDisplayFont, brush, new Rectangle(this.Bounds.X + offset.X,
					this.Bounds.Y + offset.Y,
					this.Bounds.Width,
					this.Bounds.Height),
					sf);
			}

			if (sf != null)
			{
				sf.Dispose();
				sf = null;
			}
		}

		private void DrawAndWrapText(Graphics gr, Font font, string text, Rectangle rect, StringFormat sf)
		{
			if (text == null || text.Length == 0 || rect.Width == 0)
				return;

			SolidBrush brush = new SolidBrush(fForeColor);
			string[] tokens = WrapText(gr, font, text, rect.Width);
			SizeF size = new SizeF(0, 0);
			float maxWidth = 0;
			float maxHeight = 0;


			for (int i = 0; i < tokens.Length; i++)
			{
				size = gr.MeasureString(tokens[i], font);
				if (maxWidth < size.Width)
					maxWidth = size.Width;
				if (maxHeight < size.Height)
					maxHeight = size.Height;
			}

			SizeF tokenssize = new SizeF(maxWidth, maxHeight * tokens.Length);

			Rectangle lineRect;
			int x = rect.X;
			int y = rect.Y;

			// When the block is taller than rect the shift goes negative, so the block starts
			// above rect and the clip below hides what overflows.
			if (sf.LineAlignment == StringAlignment.Near)
				/* no offset for y, since y start with rect.Y*/;
			else if (sf.LineAlignment == StringAlignment.Center)
				y += (int)(((rect.Height - tokenssize.Height) / 2));
			else if (sf.LineAlignment == StringAlignment.Far)
				y += (int)(rect.Height - tokenssize.Height);

			lineRect = new Rectangle(x, y, rect.Width, (int)(maxHeight));


			Region region = new Region(rect);
			// Clipping to rect keeps overflowing lines inside the item; ResetClip afterwards
			// removes all clipping on gr, not only this region.
			gr.Clip = region;
			lineRect.Height = (int)(maxHeight);
			for (int i = 0; i < tokens.Length; i++)
			{
				gr.DrawString(tokens[i], font, brush, lineRect, sf);
				lineRect.Y += (int)(maxHeight);
			}
			gr.ResetClip();
			region.Dispose();
			region = null;
			brush.Dispose();
			brush = null;
		}
		
		/// <summary>
		/// Splits at every occurrence of delimiter and always returns at least one element: "a|b|"
		/// gives "a", "b" and "", and text without the delimiter comes back whole.
		/// </summary>
		internal string[] SplitText(string text, string delimiter)
		{
			int offset;
			List<string> result = new List<string>();
			string temp = text;
			offset = temp.IndexOf(delimiter);
			while (offset > -1)
			{
				result.Add(temp.Substring(0, offset));
				temp = temp.Remove(0, offset + delimiter.Length);
				offset = temp.IndexOf(delimiter);
			}
			result.Add(temp);

			return result.ToArray();
		}
		internal string[] WrapText(Graphics g, Font font, string text, int lineWidth)
		{
			List<string> lines = new List<string>();
			// Line breaks become "|" so they can be split on, which means a literal "|" in the
			// data also starts a new line. Only the Environment.NewLine sequence is converted
			// here; a lone \n or \r is left for Wrap, which turns it into a space when the piece
			// is too wide.
			string textWithChangedNewLines = text.Replace(Environment.NewLine, "|");
			foreach (string txt in SplitText(textWithChangedNewLines, "|"))
			{
				string[] wrappedText = SubWrapText(g, font, txt, lineWidth);
				lines.AddRange(wrappedText);
			}
			return lines.ToArray();
		}

		internal string[] SubWrapText(Graphics g, Font font, string text, int lineWidth)
		{
			// The whole piece is passed to Wrap, which joins words onto lines as width allows.
			return Wrap(g, font, text, lineWidth);
		}
		/// <summary>
		/// A piece narrower than lineWidth comes back unchanged as one line; otherwise whitespace
		/// is flattened, the text is split at spaces and lines are filled greedily. For example
		/// with lineWidth 100, if "alpha beta" measures 80 and "alpha beta gamma" 130, the result
		/// is "alpha beta" and "gamma". A single word wider than the line is never broken and
		/// overflows its own line.
		/// </summary>
		internal string[] Wrap(Graphics g, Font font, string text, int lineWidth)
		{
			SizeF size = g.MeasureString(text, font);
			if (size.Width < lineWidth)
				return new string[] { text };
			// Replace any whitespace characters with a space character
			text = text.Replace('\n', ' ');
			text = text.Replace('\r', ' ');
			text = text.Replace('\t', ' ');
			// One pass halves runs of spaces; empty words left by longer runs are skipped in the
			// loop below.
			text = text.Replace("  ", " ");
			// Removing a space before a comma keeps the comma on the same line as its word.
			text = text.Replace(" ,", ",");
			// Break the text into an array of lines

			string[] words = text.Split(' ');
			List<string> lines = new List<string>(text.Length / lineWidth);
			String sLine = string.Empty;
			foreach (string word in words)
			{
				if (word.Length > 0)
				{
					string buff = string.Empty;
					buff = sLine + " " + word;
					// Each candidate is measured with the separating space; the first word starts
					// a line without one, and later fitting words are appended after a single
					// space.
					if (g.MeasureString(buff, font).Width < lineWidth)
						if (lines.Count == 0 && sLine.Length == 0)
							sLine = word;
						else
							sLine += " " + word;
					else
					{
						lines.Add(sLine);
						sLine = word;
					}
				}
			}

			// The last partial line is added only when it is non-empty.
			if (sLine != string.Empty)
				lines.Add(sLine);

			return lines.ToArray();
		}


		/// <summary>
		/// Same mapping as ItemStyleText.GetStringFormat: Alignment sets horizontal and
		/// LineAlignment vertical placement, and unmatched values leave both at Near. The caller
		/// disposes the result.
		/// </summary>
		private StringFormat GetStringFormat()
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
		/// Goes through the copy constructor, which also clones the font.
		/// </summary>
		public override object Clone()
		{
			return new ItemStyleToString(this);
		}

	}
}
