namespace EvreRex.TouchList
{
    #region using
    using System;
    #endregion

    /// <summary>
    /// Represents a description for SelectedIndexChanged event.
    /// </summary>
    public class SelectedIndexChangedEventArgs : EventArgs
    {
        /// <summary>
        /// Unknown is the initial value, but the constructor always replaces it with the value
        /// passed in.
        /// </summary>
        private SelectionType _selection = SelectionType.Unknown;

        /// <summary>
        /// Initializes a new instance of the <see cref="SelectedIndexChangedEventArgs"/> class.
        /// </summary>
        /// <param name="aSelection">A selection.</param>
        public SelectedIndexChangedEventArgs(SelectionType aSelection)
        {
            // Stored as passed; no check that the value is a defined SelectionType member.
            _selection = aSelection;
        }

        /// <summary>
        /// Returns a selection.
        /// </summary>
        public SelectionType Selection
        {
            get { return _selection; }
        }
    }
}
