using System;
using System.Drawing;
using EvreRex.Common;
using EvreRex.Common.Layout;
using System.Collections.Generic;

namespace EvreRex.TouchList
{
    /// <summary>
    /// This class represents a text item
    /// </summary>
    public class ItemStyleLabel : ItemStyle
    {        
        #region Owned Data Members

        /// <summary>
        /// Flag that rembers if the font has been disposed
        /// </summary>
        private bool _isFontDisposed = false;

        /// <summary>
        /// Private storage for Text
        /// </summary>
        private string _text = string.Empty;

        /// <summary>
        /// Marks of a line break and a word break in the wrapped text, as in ItemStyleToString
        /// </summary>
        private const string separatorLine = "|";
        private const string separatorSpace = " ";

        /// <summary>
        /// Private storage for Font
        /// </summary>
        private Font _itemFont = new Font("Courier New", 8f, System.Drawing.FontStyle.Regular);

        /// <summary>
        /// Private storage for ForeColor
        /// </summary>
        private Color _foreColor = SystemColors.ControlText;

        /// <summary>
        /// Private storage for OutlineColor
        /// </summary>
        private Color _outlineColor = Color.White;

        /// <summary>
        /// Private storage for ShadowColor
        /// </summary>
        private Color _shadowColor = (Color.Transparent);

        /// <summary>
        /// Private storage for TextWrapEnabled
        /// </summary>
        private bool _wrapTextEnabled = true;

        #endregion

        #region Constructor/Destructor

        /// <summary>
        /// Constructor
        /// </summary>
        public ItemStyleLabel()
            : base()
        {
        }
       
        /// <summary>
        /// Copy constructor
        /// </summary>
        /// <param name="original">The original object being copied</param>
        public ItemStyleLabel(ItemStyleLabel original)
            : base(original)
        {
            // The font is cloned because the Font setter and Dispose dispose the held font;
            // sharing it would let one style dispose the other's font.
            this.DisplayMember = original.DisplayMember;                        
            this.Font = (Font)original.Font.Clone();
            this.ForeColor = original.ForeColor;                                        
            this.Text = original.Text;
            this.TextWrapEnabled = original.TextWrapEnabled;
        }
      
        #endregion

        #region Static Properties
       
        /// <summary>
        /// This is shared by every label. When it is false, Dispose leaves fonts undisposed, but
        /// the Font setter still disposes the font it replaces.
        /// </summary>
        private static bool _disposeFont = true;

        public static bool DisposeFont
        {
            get { return _disposeFont; }
            set { _disposeFont = value; }
        }

        #endregion

        #region Properties

        /// <summary>
        /// This value represents the string value for this text
        /// </summary>
        public string Text
        {
            get
            {
                return _text;
            }
            set
            {
                if (_text != value)
                {
                    _text = value;
                    OnPropertyChanged(Utilities.NameOf(()=>Text));
                }
            }
        }
        /// <summary>
        /// Internal function used in designer
        /// </summary>
        /// <returns></returns>
        protected virtual bool ShouldSerializeText()
        {
            // Written as string.Empty.Equals so that a null Text also counts as different from the
            // default and is serialized.
            return !string.Empty.Equals(Text);
        }
        /// <summary>
        /// Internal function used in designer
        /// </summary>
        protected virtual void ResetText()
        {
            Text = string.Empty;
        }

        /// <summary>
        /// Value representing the font that will be used when rendering
        /// </summary>
        public Font Font
        {
            get
            {
                // After Dispose the getter throws even when the font was kept because DisposeFont
                // was false.
                if (_isFontDisposed)
                {
                    throw new ObjectDisposedException("Font");
                }
                return _itemFont;
            }
            set
            {
                // The replaced font is disposed, so the caller must not keep using it. Assigning
                // null disposes the current font and leaves Font null, which makes DrawText draw
                // nothing.
                if (_itemFont != value)
                {
                    if (_itemFont != null)
                    {
                        _itemFont.Dispose();
                    }
                    _itemFont = value;
                    OnPropertyChanged(Utilities.NameOf(()=>Font));
                }
            }
        }
        /// <summary>
        /// Internal function used in designer
        /// </summary>
        /// <returns></returns>
        protected virtual bool ShouldSerializeFont()
        {
            // Only size and style are compared, so a different font family at 8 pt Regular is not
            // serialized. There is no ResetFont, unlike the other properties.
            return Font.Size != 8f || Font.Style != System.Drawing.FontStyle.Regular;
        }


        /// <summary>
        /// Sets the color of the text
        /// </summary>
        public Color ForeColor
        {
            get
            {
                return _foreColor;
            }
            set
            {
                if (_foreColor != value)
                {
                    _foreColor = value;
                    OnPropertyChanged(Utilities.NameOf(()=>ForeColor));
                }
            }
        }
        /// <summary>
        /// Internal function used in designer
        /// </summary>
        /// <returns></returns>
        protected virtual bool ShouldSerializeForeColor()
        {
            return ForeColor != SystemColors.ControlText;
        }
        /// <summary>
        /// Internal function used in designer
        /// </summary>
        protected virtual void ResetForeColor()
        {
            ForeColor = SystemColors.ControlText;
        }

        /// <summary>
        /// Text wrapping control
        /// </summary>
        public bool TextWrapEnabled
        {
            get
            {
                return _wrapTextEnabled;
            }
            set
            {                
                _wrapTextEnabled = value;
                OnPropertyChanged(Utilities.NameOf(()=>TextWrapEnabled));                                
            }
        }
        /// <summary>
        /// Internal function used in designer
        /// </summary>
        /// <returns></returns>
        protected virtual bool ShouldSerializeTextWrapEnabled()
        {
            // Only the non-default value false is serialized.
            return !TextWrapEnabled;
        }
        /// <summary>
        /// Internal function used in designer
        /// </summary>
        protected virtual void ResetTextWrapEnabled()
        {
            TextWrapEnabled = true;
        }
        
        #endregion

        #region Methods

        /// <summary>
        /// Draw for the designer
        /// </summary>     
        public override void DrawInDesigner(Graphics gr, Point anOffset)
        {
            FillItemBackground(gr, anOffset);

            base.DrawInDesigner(gr, anOffset);

            this.DrawText(gr, Text, anOffset);
        }

        /// <summary>
        /// Draw Method
        /// </summary>
        /// <param name="gr">Graphics</param>
        /// <param name="rowItem">Row instance for this item</param>
        /// <param name="anOffset">Point</param>
        /// <param name="pressed">Flag that represents if the item is pressed</param>
        public override void Draw(System.Drawing.Graphics gr, RowItem rowItem, Point anOffset, bool pressed)
        {
            FillItemBackground(gr, anOffset);

            this.DrawText(gr, Text, anOffset); 

            base.Draw(gr, rowItem, anOffset, pressed);
        }

        /// <summary>
        /// Draws the text
        /// </summary>
        internal void DrawText(Graphics gr, string text, Point offset)
        {
            string sb = text;
            // Null or empty text and a null font draw only the background and base style.
            if (Font == null || sb == null || sb.Length == 0)
            {
                return;
            }
            StringFormat aFormat = GetStringFormat();
            if (this.TextWrapEnabled)
            {
                DrawWrapText(gr, Font, sb, new Rectangle(Bounds.X + offset.X, Bounds.Y + offset.Y, Bounds.Width, Bounds.Height), aFormat);
            }
            else
            {
                // Replaces all FormatFlags with NoWrap, so the text is drawn on one line and
                // clipped to the item bounds.
                aFormat.FormatFlags = StringFormatFlags.NoWrap;
                SolidBrush aSolidBrush = PenBrushUtils.GetSolidBrush(ForeColor);
                gr.DrawString(sb, Font, aSolidBrush, new Rectangle(Bounds.X + offset.X, Bounds.Y + offset.Y, Bounds.Width, Bounds.Height), aFormat);
            }

            if (aFormat != null)
            {
                aFormat.Dispose();
                aFormat = null;
            }
        }

        /// <summary>
        /// Drawing text using wrapping
        /// </summary>
        private void DrawWrapText(Graphics gr, Font font, string text, Rectangle rect, StringFormat sFormat)
        {
            if (text == null || text.Length == 0 || rect.Width == 0)
            {
                return;
            }

            // This brush is created here and disposed at the end, while the no-wrap path takes its
            // brush from PenBrushUtils and does not dispose it.
            SolidBrush sBrush = new SolidBrush(ForeColor);
            string[] wrappedText = WrapText(gr, font, text, rect.Width);
            SizeF textSize = new SizeF(0, 0);
            float maxWidth = 0;
            float lineHeight = 0;
            // The block height is the tallest line times the number of lines. Example: 3 lines
            // with a 14 px line height gives a 42 px block.
            for (int i = 0; i < wrappedText.Length; i++)
            {
                textSize = gr.MeasureString(wrappedText[i], font);
                if (maxWidth < textSize.Width)
                {
                    maxWidth = textSize.Width;
                }
                if (lineHeight < textSize.Height)
                {
                    lineHeight = textSize.Height;
                }
            }
            SizeF textSizeTotal = new SizeF(maxWidth, lineHeight * wrappedText.Length);
            Rectangle newRect;
            int x = rect.X;
            int y = rect.Y;
            // Vertical alignment is worked out by hand from the block height, because each line is
            // drawn into its own one-line rectangle. Example: a 50 px item with a 42 px block,
            // centered, gives y += 4. A block taller than the item gives a negative shift.
            if (sFormat.LineAlignment != StringAlignment.Near)
            {
                if (sFormat.LineAlignment == StringAlignment.Center)
                {
                    y += (int)((rect.Height - textSizeTotal.Height) / 2);
                }
                else
                {
                    y += (int)(rect.Height - textSizeTotal.Height);
                }
            }
            newRect = new Rectangle(x, y, rect.Width, (int)lineHeight);
            Region areaToDraw = new Region(rect);
            // Replaces any clip already set on the Graphics and ResetClip removes it afterwards,
            // so a caller's clip does not survive this call.
            gr.Clip = areaToDraw;
            newRect.Height = (int)lineHeight;
            for (int i = 0; i < wrappedText.Length; i++)
            {
                // Horizontal alignment still comes from sFormat, so every line is aligned on its
                // own within the item width.
                gr.DrawString(wrappedText[i], font, sBrush, newRect, sFormat);
                newRect.Y += (int)lineHeight;
            }
            gr.ResetClip();

            areaToDraw.Dispose();
            areaToDraw = null;

            sBrush.Dispose();
            sBrush = null;
        }

        /// <summary>
        /// Split a text given a string
        /// </summary>
        /// <param name="text">original text</param>
        /// <param name="splitter">separator string</param>
        /// <returns>array with the splited texts</returns> 
        internal string[] SplitText(string text, string splitter)
        {   
            List<string> tmpArray = new List<string>();
            string actSrc = text;
            // IndexOf is culture-sensitive here. A splitter at the end yields a trailing empty
            // string, and input with no splitter yields a one-element array holding the whole
            // text.
            int indexMacth = actSrc.IndexOf(splitter);
            while (indexMacth > -1)
            {
                tmpArray.Add(actSrc.Substring(0, indexMacth));
                actSrc = actSrc.Remove(0, indexMacth + splitter.Length);
                indexMacth = actSrc.IndexOf(splitter);
            }
            tmpArray.Add(actSrc);
            return tmpArray.ToArray();
        }

        /// <summary>
        /// Wraps the text into subtests of with wrap less or equal to the given with
        /// </summary>
        /// <param name="text">text</param>
        /// <param name="width">Wrap width</param>
        /// <returns>obtained text</returns>        
        internal string[] WrapText(Graphics gr, Font font, string text, int width)
        {
            List<string> strList = new List<string>();
            // Environment.NewLine is turned into separatorLine first, so explicit line breaks
            // always start a new drawn line.
            string src = text.Replace(System.Environment.NewLine, separatorLine);
            string[] srcsplit = SplitText(src, separatorLine);
            foreach (string source in srcsplit)
            {
                string[] wstr = this.SubWrapText(gr, font, source, width);
                strList.AddRange(wstr);
            }
            return strList.ToArray();
        }

        /// <summary>
        /// Wrap string withou taking into account blank spaces
        /// </summary>        
        internal string[] SubWrapText(Graphics gr, Font font, string src, int width)
        {
            // The whole piece is passed to Wrap, which joins words onto lines as width allows.
            return this.Wrap(gr, font, src, width);
        }

        /// <summary>
        /// Wraps a string into solvable pieces in order to easy be drawn
        /// </summary>        
        /// <param name="source">The source text that needs to be wrapped</param>        
        internal string[] Wrap(Graphics gr, Font font, string source, int width)
        {   
            SizeF textSize = gr.MeasureString(source, font);
            // Text narrower than the width is returned as it is, without the whitespace
            // replacement below.
            if (textSize.Width < width)
            {
                return new string[] { source };
            }
            // Single CR, LF and tab become spaces, which turns them into word breaks. By this
            // point the NewLine pairs have already become spaces, so the NewLine replacement that
            // follows has nothing left to match.
            source = source.Replace('\n', ' ');
            source = source.Replace('\r', ' ');
            source = source.Replace('\t', ' ');
            source = source.Replace(System.Environment.NewLine, " " + System.Environment.NewLine + " ");
            source = source.Replace(separatorLine, separatorSpace + separatorLine + separatorSpace);
            string[] split = source.Split(' ');

            // This is only a capacity hint; it can throw if width is zero or negative.
            // DrawWrapText does return early on a zero width.
            List<string> strbLines = new List<string>(source.Length / width);
            string strStbLine = string.Empty;
            for (int c = 0; c < split.Length; c++)
            {
                string strWord = split[c];
                if (strWord.Length > 0)
                {
                    // A word wider than width on its own still becomes a whole line; words are
                    // never broken inside.
                    if (gr.MeasureString(strStbLine + separatorSpace + strWord, font).Width < width)
                    {
                        // The first word is taken without a leading separator. When a line is
                        // closed and the next one starts, the word is also taken alone.
                        if (strbLines.Count == 0 && strStbLine.Length == 0)
                        {
                            strStbLine = strWord;
                        }
                        else
                        {
                            strStbLine = strStbLine + separatorSpace + strWord;
                        }
                    }
                    else
                    {
                        // If the first word already fails the measure, an empty string is added as
                        // a line, which leaves a blank first line.
                        strbLines.Add(strStbLine);
                        strStbLine = strWord;
                    }
                }
            }
            if (strStbLine != string.Empty)
            {
                strbLines.Add(strStbLine);
            }
            return strbLines.ToArray();
        }

        /// <summary>
        /// Gets the stringFormat depend of the the Alignment
        /// </summary>
        /// <returns>OUTPUT: StringFormat with the specifiedAlignment</returns>
        private StringFormat GetStringFormat()
        {
            // An Alignment outside the nine cases leaves the StringFormat defaults in place. The
            // caller owns the result and disposes it.
            StringFormat value = new StringFormat();
            switch (this.Alignment)
            {
                case Alignment.TopLeft:
                    value.LineAlignment = StringAlignment.Near;
                    value.Alignment = StringAlignment.Near;
                    break;
                case Alignment.TopCenter:
                    value.LineAlignment = StringAlignment.Near;
                    value.Alignment = StringAlignment.Center;
                    break;
                case Alignment.TopRight:
                    value.LineAlignment = StringAlignment.Near;
                    value.Alignment = StringAlignment.Far;
                    break;
                case Alignment.MiddleLeft:
                    value.LineAlignment = StringAlignment.Center;
                    value.Alignment = StringAlignment.Near;
                    break;
                case Alignment.MiddleCenter:
                    value.LineAlignment = StringAlignment.Center;
                    value.Alignment = StringAlignment.Center;
                    break;
                case Alignment.MiddleRight:
                    value.LineAlignment = StringAlignment.Center;
                    value.Alignment = StringAlignment.Far;
                    break;
                case Alignment.BottomLeft:
                    value.LineAlignment = StringAlignment.Far;
                    value.Alignment = StringAlignment.Near;
                    break;
                case Alignment.BottomCenter:
                    value.LineAlignment = StringAlignment.Far;
                    value.Alignment = StringAlignment.Center;
                    break;
                case Alignment.BottomRight:
                    value.LineAlignment = StringAlignment.Far;
                    value.Alignment = StringAlignment.Far;
                    break;
            }
            return value;
        }
        #endregion

        #region Clone

        /// <summary>
        /// Makes a copy of this object
        /// </summary>
        /// <returns>Object with clone</returns>
        public override object Clone()
        {
            return new ItemStyleLabel(this);
        }

        #endregion

        #region Dispose

        /// <summary>
        /// IDisposable pattern calls this method after the instance 
        /// has been marked as disposed
        /// </summary>        
        /// <param name="bDisposing">if disposing, should also dispose the 
        /// font</param>
        protected override void Dispose(bool bDisposing)
        {
            // The font flag guards the whole method, so a second Dispose only reaches the base
            // class.
            if (!_isFontDisposed)
            {
                if (bDisposing)
                {
                    if (_itemFont != null && _disposeFont)
                    {
                        _itemFont.Dispose();
                        _itemFont = null;
                    }
                }
                _isFontDisposed = true;
            }
            base.Dispose(bDisposing);
        }

        #endregion
    }
}
