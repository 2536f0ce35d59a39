using System.ComponentModel;
using System.Drawing;
using EvreRex.Common.Drawing;
using EvreRex.Common.Layout;

namespace EvreRex.ToolBar
{
    /// <summary>
    /// The look of a cursor drawn behind a tool: the selection cursor of a tool bar (the active
    /// tab of a tab control) or the highlight of key navigation. It keeps a set of default values,
    /// given by SetDefaultValues, to which ResetCursorSettings returns.
    /// </summary>
    public class CursorSettings : INotifyPropertyChanged
    {
        private Color m_defaultBorderColor = Color.Transparent;
        private InkColor m_defaultBackground = new InkColor();
        private Color m_defaultBackColor = Color.Transparent;
        private int m_defaultRadius;
        private Margins m_defaultMargins = new Margins(0, 0, 0, 0);
        private bool m_defaultUseGradient = true;

        private InkColor m_cursorBackground = new InkColor();

        /// <summary>
        /// Occurs when a property value changes.
        /// </summary>
        public event PropertyChangedEventHandler PropertyChanged;

        /// <summary>
        /// Initializes a new cursor look.
        /// </summary>
        public CursorSettings()
        {
            m_cursorBackground.PropertyChanged += new PropertyChangedEventHandler(OnCursorBackgroundChanged);
            ResetCursorSettings();
        }

        /// <summary>
        /// Gets the gradient that fills the cursor when UseGradient is set.
        /// </summary>
        public InkColor CursorBackground
        {
            get { return m_cursorBackground; }
        }

        /// <summary>
        /// Gets the colour of the cursor's border; Transparent draws none.
        /// </summary>
        public Color BorderColor { get; private set; }

        /// <summary>
        /// Gets the solid colour that fills the cursor when UseGradient is not set; Transparent fills nothing.
        /// </summary>
        public Color BackColor { get; private set; }

        /// <summary>
        /// Gets the radius of the cursor's corners.
        /// </summary>
        public int Radius { get; private set; }

        /// <summary>
        /// Gets the space between the tool's edges and the cursor.
        /// </summary>
        public Margins Margins { get; private set; }

        /// <summary>
        /// Gets whether the cursor is filled with CursorBackground rather than BackColor.
        /// </summary>
        public bool UseGradient { get; private set; }

        /// <summary>
        /// Sets the values to which ResetCursorSettings returns.
        /// </summary>
        public void SetDefaultValues(Color borderColor, InkColor background, Color backColor, int radius, Margins margins, bool useGradient)
        {
            m_defaultBorderColor = borderColor;
            m_defaultBackground = background;
            m_defaultBackColor = backColor;
            m_defaultRadius = radius;
            m_defaultMargins = margins;
            m_defaultUseGradient = useGradient;
        }

        /// <summary>
        /// Returns every value to its default.
        /// </summary>
        public void ResetCursorSettings()
        {
            BorderColor = m_defaultBorderColor;
            BackColor = m_defaultBackColor;
            Radius = m_defaultRadius;
            Margins = m_defaultMargins;
            UseGradient = m_defaultUseGradient;
            m_cursorBackground.Color1 = m_defaultBackground.Color1;
            m_cursorBackground.Color2 = m_defaultBackground.Color2;
            m_cursorBackground.Color3 = m_defaultBackground.Color3;
            m_cursorBackground.Color4 = m_defaultBackground.Color4;
            OnPropertyChanged(new PropertyChangedEventArgs("Cursor"));
        }

        private void OnCursorBackgroundChanged(object sender, PropertyChangedEventArgs e)
        {
            OnPropertyChanged(new PropertyChangedEventArgs("CursorBackground"));
        }

        /// <summary>
        /// Raises PropertyChanged.
        /// </summary>
        protected virtual void OnPropertyChanged(PropertyChangedEventArgs e)
        {
            if (PropertyChanged != null)
            {
                PropertyChanged(this, e);
            }
        }
    }
}
