namespace EvreRex.ToolBar
{
    /// <summary>
    /// Layout borders.
    /// </summary>
    public enum Border
    {
        /// <summary>
        /// The border at the top.
        /// </summary>
        Top,
        /// <summary>
        /// The border at the left.
        /// </summary>
        Left,
        /// <summary>
        /// The border at the bottom.
        /// </summary>
        Bottom,
        /// <summary>
        /// The border at the right.
        /// </summary>
        Right
    }

    /// <summary>
    /// Fill direction.
    /// </summary>
    public enum FillDirection
    {
        /// <summary>
        /// Fill direction from left to right.
        /// </summary>
        LeftToRight,
        /// <summary>
        /// Fill direction from top to bottom.
        /// </summary>
        TopToBottom
    }
}

namespace EvreRex.ToolBar
{
    using System;
    using System.ComponentModel;
    using System.Drawing;
    using EvreRex.Common.Layout;

    /// <summary>
    /// One tool of a <see cref="ToolBar"/> (a tab of a <see cref="TabControl"/>): its text, the
    /// fonts, colours and image indices of its normal, selected and highlighted looks, and the
    /// margins and alignments of its image and text. Every change raises PropertyChanged, which
    /// the <see cref="ToolCollection"/> passes on to the bar so that it redraws.
    /// </summary>
    public class Tool : INotifyPropertyChanged, IDisposable
    {
        private string m_text = string.Empty;
        private Font m_font = new Font("Arial", 8, FontStyle.Regular);
        private Font m_fontSelected = new Font("Arial", 8, FontStyle.Regular);
        private Font m_fontHighlighted = new Font("Arial", 8, FontStyle.Regular);
        private Color m_foreColor = Color.White;
        private Color m_foreColorSelected = Color.Black;
        private Color m_foreColorHighlighted = Color.Black;
        private bool m_enabled = true;
        private bool m_stretchImage = true;
        private int m_imageIndex;
        private int m_imageSelectedIndex;
        private int m_imageHighlightedIndex;
        private Margins m_textMargins = new Margins(3, 3, 3, 3);
        private Margins m_imageMargins = new Margins(3, 3, 3, 3);
        private Alignment m_imageAlignment = Alignment.CenterLeft;
        private Alignment m_textAlignment = Alignment.CenterCenter;

        /// <summary>
        /// Occurs when a property value changes.
        /// </summary>
        public event PropertyChangedEventHandler PropertyChanged;

        /// <summary>
        /// Gets or sets the text drawn on the tool.
        /// </summary>
        public string Text
        {
            get { return m_text; }
            set { if (m_text != value) { m_text = value; OnPropertyChanged("Text"); } }
        }

        /// <summary>
        /// Gets or sets the font of the text when the tool is neither selected nor highlighted.
        /// </summary>
        public Font Font
        {
            get { return m_font; }
            set { if (m_font != value) { m_font = value; OnPropertyChanged("Font"); } }
        }

        /// <summary>
        /// Gets or sets the font of the text when the tool is selected.
        /// </summary>
        public Font FontSelected
        {
            get { return m_fontSelected; }
            set { if (m_fontSelected != value) { m_fontSelected = value; OnPropertyChanged("FontSelected"); } }
        }

        /// <summary>
        /// Gets or sets the font of the text when the tool is highlighted by key navigation.
        /// </summary>
        public Font FontHighlighted
        {
            get { return m_fontHighlighted; }
            set { if (m_fontHighlighted != value) { m_fontHighlighted = value; OnPropertyChanged("FontHighlighted"); } }
        }

        /// <summary>
        /// Gets or sets the text colour when the tool is neither selected nor highlighted.
        /// </summary>
        public Color ForeColor
        {
            get { return m_foreColor; }
            set { if (m_foreColor != value) { m_foreColor = value; OnPropertyChanged("ForeColor"); } }
        }

        /// <summary>
        /// Gets or sets the text colour when the tool is selected.
        /// </summary>
        public Color ForeColorSelected
        {
            get { return m_foreColorSelected; }
            set { if (m_foreColorSelected != value) { m_foreColorSelected = value; OnPropertyChanged("ForeColorSelected"); } }
        }

        /// <summary>
        /// Gets or sets the text colour when the tool is highlighted by key navigation.
        /// </summary>
        public Color ForeColorHighlighted
        {
            get { return m_foreColorHighlighted; }
            set { if (m_foreColorHighlighted != value) { m_foreColorHighlighted = value; OnPropertyChanged("ForeColorHighlighted"); } }
        }

        /// <summary>
        /// Gets or sets whether the tool can be selected. A disabled tool is drawn with grey text.
        /// </summary>
        public bool Enabled
        {
            get { return m_enabled; }
            set { if (m_enabled != value) { m_enabled = value; OnPropertyChanged("Enabled"); } }
        }

        /// <summary>
        /// Gets or sets whether the image is scaled, keeping its proportions, to fill the image area.
        /// </summary>
        public bool StretchImage
        {
            get { return m_stretchImage; }
            set { if (m_stretchImage != value) { m_stretchImage = value; OnPropertyChanged("StretchImage"); } }
        }

        /// <summary>
        /// Gets or sets the index, in the tool bar's Images, of the normal image.
        /// </summary>
        public int ImageIndex
        {
            get { return m_imageIndex; }
            set { if (m_imageIndex != value) { m_imageIndex = value; OnPropertyChanged("ImageIndex"); } }
        }

        /// <summary>
        /// Gets or sets the index, in the tool bar's Images, of the image shown while selected.
        /// </summary>
        public int ImageSelectedIndex
        {
            get { return m_imageSelectedIndex; }
            set { if (m_imageSelectedIndex != value) { m_imageSelectedIndex = value; OnPropertyChanged("ImageSelectedIndex"); } }
        }

        /// <summary>
        /// Gets or sets the index, in the tool bar's Images, of the image shown while highlighted.
        /// </summary>
        public int ImageHighlightedIndex
        {
            get { return m_imageHighlightedIndex; }
            set { if (m_imageHighlightedIndex != value) { m_imageHighlightedIndex = value; OnPropertyChanged("ImageHighlightedIndex"); } }
        }

        /// <summary>
        /// Gets or sets the margins of the text within the tool.
        /// </summary>
        public Margins TextMargins
        {
            get { return m_textMargins; }
            set { m_textMargins = value; OnPropertyChanged("TextMargins"); }
        }

        /// <summary>
        /// Gets or sets the margins of the image within the tool.
        /// </summary>
        public Margins ImageMargins
        {
            get { return m_imageMargins; }
            set { m_imageMargins = value; OnPropertyChanged("ImageMargins"); }
        }

        /// <summary>
        /// Gets or sets where the image is placed within the tool.
        /// </summary>
        public Alignment ImageAlignment
        {
            get { return m_imageAlignment; }
            set { if (m_imageAlignment != value) { m_imageAlignment = value; OnPropertyChanged("ImageAlignment"); } }
        }

        /// <summary>
        /// Gets or sets where the text is placed within the tool.
        /// </summary>
        public Alignment TextAlignment
        {
            get { return m_textAlignment; }
            set { if (m_textAlignment != value) { m_textAlignment = value; OnPropertyChanged("TextAlignment"); } }
        }

        /// <summary>
        /// Sets the text margins back to 3 on every side.
        /// </summary>
        public void ResetTextMargins()
        {
            TextMargins = new Margins(3, 3, 3, 3);
        }

        /// <summary>
        /// Sets the image margins back to 3 on every side.
        /// </summary>
        public void ResetImageMargins()
        {
            ImageMargins = new Margins(3, 3, 3, 3);
        }

        /// <summary>
        /// Raises PropertyChanged for the named property.
        /// </summary>
        protected virtual void OnPropertyChanged(string propertyName)
        {
            if (PropertyChanged != null)
            {
                PropertyChanged(this, new PropertyChangedEventArgs(propertyName));
            }
        }

        /// <summary>
        /// Drops the subscribers; the fonts are the caller's and stay undisposed.
        /// </summary>
        public void Dispose()
        {
            PropertyChanged = null;
        }
    }
}
