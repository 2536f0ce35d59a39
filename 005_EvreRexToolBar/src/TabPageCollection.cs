using System;
using System.Collections;

namespace EvreRex.ToolBar
{
    /// <summary>
    /// The pages of a <see cref="TabControl"/>. Adding or inserting a page raises InsertComplete
    /// and removing one raises RemoveEvent, on which the owner adds or removes the page's tab and
    /// control.
    /// </summary>
    public class TabPageCollection : CollectionBase, IDisposable
    {
        private TabControl m_owner;

        /// <summary>
        /// Occurs after a page has been inserted into the collection.
        /// </summary>
        public event TabPageCollectionChangedEventHandler InsertComplete;

        /// <summary>
        /// Occurs after a page has been removed from the collection.
        /// </summary>
        public event TabPageCollectionChangedEventHandler RemoveEvent;

        /// <summary>
        /// Initializes a new collection of the pages of the given tab control.
        /// </summary>
        public TabPageCollection(TabControl owner)
        {
            m_owner = owner;
        }

        /// <summary>
        /// Gets the page at the given position.
        /// </summary>
        public TabPage this[int index]
        {
            get { return (TabPage)List[index]; }
        }

        /// <summary>
        /// Adds a page at the end of the collection and returns its position.
        /// </summary>
        public int Add(TabPage value)
        {
            return List.Add(value);
        }

        /// <summary>
        /// Returns the position of the page, or -1 when it is not in the collection.
        /// </summary>
        public int IndexOf(TabPage value)
        {
            return List.IndexOf(value);
        }

        /// <summary>
        /// Tells whether the page is in the collection.
        /// </summary>
        public bool Contains(TabPage value)
        {
            return List.Contains(value);
        }

        /// <summary>
        /// Raises InsertComplete for the page just inserted.
        /// </summary>
        protected override void OnInsertComplete(int index, object value)
        {
            base.OnInsertComplete(index, value);
            if (InsertComplete != null)
            {
                InsertComplete(this, new TabPageCollectionEventArgs(index, (TabPage)value));
            }
        }

        /// <summary>
        /// Raises RemoveEvent for the page just removed.
        /// </summary>
        protected override void OnRemoveComplete(int index, object value)
        {
            base.OnRemoveComplete(index, value);
            if (RemoveEvent != null)
            {
                RemoveEvent(this, new TabPageCollectionEventArgs(index, (TabPage)value));
            }
        }

        /// <summary>
        /// Empties the collection; the pages themselves are disposed with their owner's controls.
        /// </summary>
        public void Dispose()
        {
            InnerList.Clear();
        }
    }
}
