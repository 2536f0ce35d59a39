using System.ComponentModel;

namespace EvreRex.ToolBar
{
    /// <summary>
    /// Arrow-key navigation of a tool bar: whether it is on, which tool the highlight stands on,
    /// and the look of the highlight.
    /// </summary>
    public class KeyNavigationSettings : INotifyPropertyChanged
    {
        private ToolBar m_owner;
        private bool m_keyNavigation;
        private int m_highlightedToolIndex = -1;
        private CursorSettings m_highlightingCursor = new CursorSettings();

        /// <summary>
        /// Occurs when a property value changes.
        /// </summary>
        public event PropertyChangedEventHandler PropertyChanged;

        /// <summary>
        /// Initializes the key navigation of the given tool bar.
        /// </summary>
        public KeyNavigationSettings(ToolBar owner)
        {
            m_owner = owner;
            m_highlightingCursor.PropertyChanged += delegate(object sender, PropertyChangedEventArgs e)
            {
                OnPropertyChanged(new PropertyChangedEventArgs("HighlightingCursor"));
            };
        }

        /// <summary>
        /// Gets or sets whether the arrow keys, Enter and Escape navigate the tools (default false).
        /// </summary>
        public bool KeyNavigation
        {
            get { return m_keyNavigation; }
            set
            {
                if (m_keyNavigation != value)
                {
                    m_keyNavigation = value;
                    OnPropertyChanged(new PropertyChangedEventArgs("KeyNavigation"));
                }
            }
        }

        /// <summary>
        /// Gets or sets the index of the highlighted tool, -1 for none. A value past the last tool
        /// stays on the last tool, and the owner turns to the page that shows the highlighted tool.
        /// </summary>
        public int HighlightedToolIndex
        {
            get { return m_highlightedToolIndex; }
            set
            {
                if (value >= m_owner.Tools.Count)
                {
                    value = m_owner.Tools.Count - 1;
                }
                if (value < -1)
                {
                    value = -1;
                }
                if (m_highlightedToolIndex != value)
                {
                    m_highlightedToolIndex = value;
                    if (value >= 0)
                    {
                        m_owner.ActivePage = value / m_owner.ToolsPerPage;
                    }
                    OnPropertyChanged(new PropertyChangedEventArgs("HighlightedToolIndex"));
                }
            }
        }

        /// <summary>
        /// Gets the look of the highlight.
        /// </summary>
        public CursorSettings HighlightingCursor
        {
            get { return m_highlightingCursor; }
        }

        /// <summary>
        /// Turns key navigation off, drops the highlight and resets its look.
        /// </summary>
        public void ResetToDefault()
        {
            KeyNavigation = false;
            HighlightedToolIndex = -1;
            HighlightingCursor.ResetCursorSettings();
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
