using System;

namespace EvreRex.ToolBar
{
    /// <summary>
    /// Provides data for the tab page collection events.
    /// </summary>
    public class TabPageCollectionEventArgs : EventArgs
    {
        #region Private fields

        /// <summary>
        /// Index and page are stored exactly as passed; no range or null check is made.
        /// </summary>
        private int m_Index;
        private TabPage m_TabPage;

        #endregion

        #region Constructors

        /// <summary>
        /// Initializes a new instance of the TabPageCollectionEventArgs class.
        /// </summary>
        public TabPageCollectionEventArgs(int nIndex, TabPage aTabPage)
        {
            m_Index = nIndex;
            m_TabPage = aTabPage;
        }
        #endregion

        #region Properties

        /// <summary>
        /// Gets the position of a tab page within the collection.
        /// </summary>
        public int Index
        {
            get { return m_Index; }
        }

        /// <summary>
        /// Gets the tab page object.
        /// </summary>
        public TabPage TabPage
        {
            get { return m_TabPage; }
        }
        #endregion
    }
}
