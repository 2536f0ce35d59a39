/*
 * Draws one string inside a shape's bounds with its own font, colour and alignment. The Text, Font
 * and Alignment setters raise PropertyChanged only on a real change. The shape owns the font it
 * holds: a font that is replaced, or still held when the shape is disposed, is disposed here.
 */
using System.Drawing;
using System.ComponentModel;
using EvreRex.Common.TextRenderer;
using EvreRex.Common.Layout;

namespace EvreRex.LineChart
{
    public class TextShape : Shape
    {
        private bool disposed;

        #region Data Member

        private string m_Text;
        private Font m_Font;
        private Alignment m_Alignment;

        #endregion

        #region Methods

        public TextShape()
        {
            // Every instance starts with a 7-point regular font of the default family, which the
            // chained constructors may then replace.
            m_Font = new Font(DefaultValue.Font_FamilyName, 7f, FontStyle.Regular);
            m_Text = string.Empty;
            m_Alignment = DefaultValue.LabelCellAlignmentStyle;
        }

        public TextShape(string aText)
            : this()
        {
            this.Text = aText;
        }

        public TextShape(string aText, Color aColor)
            : this(aText)
        {
            this.ShapeColor = aColor;
        }

        public TextShape(string aText, Color aColor, Font aFont)
            : this(aText, aColor)
        {
            // The chain runs (), then (text), then (text, colour) before this line; if aFont
            // matches the 7-point default in name, size and style, the setter keeps the default
            // and aFont is not stored.
            this.Font = aFont;
        }

        #endregion

        #region Properties

        public string Text
        {
            get
            {
                return m_Text;
            }
            set
            {
                if (m_Text != value)
                {
                    m_Text = value;
                    OnPropertyChanged(new PropertyChangedEventArgs("Text"));
                }
            }
        }

        public Font Font
        {
            get
            {
                return m_Font;
            }
            set
            {
                if (m_Font == null)
                {
                    m_Font = value;
                    OnPropertyChanged(new PropertyChangedEventArgs("Font"));
                }
                else if (value == null)
                {
                    m_Font.Dispose();
                    m_Font = value;
                    OnPropertyChanged(new PropertyChangedEventArgs("Font"));
                }
                else if (m_Font.Name != value.Name || m_Font.Size != value.Size || m_Font.Style != value.Style)
                {
                    // The previous font is disposed before the new one is stored, so a font handed
                    // in earlier must not be used elsewhere afterwards.
                    m_Font.Dispose();
                    m_Font = null;
                    m_Font = value;
                    OnPropertyChanged(new PropertyChangedEventArgs("Font"));
                }
            }
        }

        public Alignment Alignment
        {
            get
            {
                return m_Alignment;
            }
            set
            {
                if (m_Alignment != value)
                {
                    m_Alignment = value;
                    OnPropertyChanged(new PropertyChangedEventArgs("Alignment"));
                }
            }
        }

        #endregion

        public override void Draw(Graphics gx)
        {
            // Nothing is drawn unless the text, font, bounds and colour are all set; an empty
            // Bounds or Color.Empty skips the call entirely.
            if (!string.IsNullOrEmpty(Text) &&
                Font != null &&
                Bounds != System.Drawing.Rectangle.Empty &&
                ShapeColor != System.Drawing.Color.Empty)
            {
            TextWrapper.DrawText(gx, Bounds, Text, Font, ShapeColor, Alignment);
            }
        }

        public override void Dispose(bool disposing)
        {
            // The flag makes repeat calls do nothing, so the base Dispose runs only once.
            if (!this.disposed)
            {
                if (disposing)
                {
                    if (this.Font != null)
                        this.Font.Dispose();
                    // Assigning null runs the Font setter, which also raises a Font change
                    // notification.
                    this.Font = null;
                }
                this.disposed = true;
                base.Dispose(disposing);
            }
        }

    }
}
