namespace EvreRex.ToolBar
{
    using System;
    using System.Collections;
    using System.ComponentModel;
    using System.Runtime.CompilerServices;
    using EvreRex.Common;

    /// <summary>
    /// A collection of tools. Similar to a ToolStripItemCollection in the Desktop 2.0
    /// Framework. Unlike a ToolStripItemCollection, this collection is NOT readonly!
    /// </summary>
    public class ToolCollection : CollectionBase, INotifyPropertyChanged, IDisposable
    {
        private bool m_disposed;
        private PropertyChangedEventHandler propertyChanged;

        /// <summary>
        /// Constructor of the ToolCollection. Initializes a new instance
        /// of this type.
        /// </summary>
        public ToolCollection()
            : base()
        {
            this.m_disposed = false;
        }

        /// <summary>
        /// Adds a tool to the end of the collection.
        /// </summary>
        /// <param name="value">Reference to the tool to add.</param>
        /// <returns>The zero-based index value of the <see cref="ToolCollection"/>
        /// at which the new tool has been added.</returns>
        public int Add(Tool value)
        {
            // List.Add runs the OnInsert hooks, so the new tool is subscribed and a change is
            // reported before the index returns.
            return this.List.Add(value);
        }

        /// <summary>
        /// Occurs when an item is added to the collection.
        /// </summary>
        /// <param name="index">The zero-based index of the item that was just added.</param>
        /// <param name="value">The object that was just added.</param>
        protected override void OnInsertComplete(int index, object value)
        {
            base.OnInsertComplete(index, value);

            // The base has already stored the item, so this[index] returns the tool just inserted.
            // Subscribing here lets changes to that tool surface as collection notifications.
            this[index].PropertyChanged += new PropertyChangedEventHandler(this.OnItemPropertyChanged);

            // Raise changed event to bubble up the event
            this.OnPropertyChanged( new PropertyChangedEventArgs(CustomConstants.TOOLCOLLECTION_CHANGED) );
        }

        /// <summary>
        /// Occurs when an item has been removed from the collection.
        /// </summary>
        protected override void OnRemoveComplete(int index, object value)
        {
            base.OnRemoveComplete(index, value);

            // One notification is raised per removal, after the item has left the list.
            this.OnPropertyChanged(new PropertyChangedEventArgs(CustomConstants.TOOLCOLLECTION_CHANGED));
        }

        /// <summary>
        /// Occurs when a property of an element in our tool collection is changed.
        /// </summary>
        private void OnItemPropertyChanged(Object sender, PropertyChangedEventArgs e)
        {
            // Item changes are reported under a separate name, the item-changed prefix followed by
            // the item's own property name, so subscribers can tell a change inside one tool from
            // a change to the list itself.
            this.OnPropertyChanged( new PropertyChangedEventArgs(CustomConstants.TOOLCOLLECTION_ITEM_CHANGED + e.PropertyName) );
        }

        /// <summary>
        /// Searches for the specified Tool object and returns the zero-based index
        /// of the first occurrence within the entire ToolCollection.
        /// </summary>
        /// <param name="value">The Tool object to locate in this collection</param>
        /// <returns>The zero-based index of the first occurrence of value within the 
        /// entire ToolCollection, if found: otherwise, -1.</returns>
        public int IndexOf(Tool value)
        {
            return List.IndexOf(value);
        }

        /// <summary>
        /// Inserts an item to the ToolCollection at the specified index.
        /// </summary>
        /// <param name="index">The zero-based index at which value should be inserted.</param>
        /// <param name="value">The Tool to insert. The value can be null.</param>
        public void Insert(int index, Tool value)
        {
            List.Insert(index, value);
        }

        /// <summary>
        /// Removes the first occurrence of a specific Item from the ToolCollection.
        /// </summary>
        /// <param name="value">The Tool to remove from the ToolCollection.
        /// The value can be null.</param>
        public void Remove(Tool value)
        {
            List.Remove(value);
        }

        /// <summary>
        /// Removes the element at the specified index of the ToolCollection.
        /// </summary>
        /// <param name="index">The zero-based index of the element to remove.</param>
        public void RemoveAt(int index)
        {
            // This goes through the indexer, which throws ArgumentOutOfRangeException for a bad
            // index. It then goes through Remove, so OnRemove detaches the handler. If the same
            // tool appears more than once, its first occurrence is the one removed.
            Remove(this[index]);
        }

        /// <summary>
        /// Overrides BaseCollection::OnClear(). This method is invoked
        /// via the BaseCollection::Clear() method.
        /// </summary>
        protected override void OnClear()
        {
            base.OnClear();
            // OnClear runs before CollectionBase empties the list, so every item is still present
            // here and each one can have its handler detached.
            foreach (Tool t in List)
            {
                t.PropertyChanged -= new PropertyChangedEventHandler(this.OnItemPropertyChanged);
            }
        }


        /// <summary>
        /// Occurs when the contents of the collection are cleared.
        /// </summary>
        protected override void OnClearComplete()
        {
            // Clearing raises a single list-changed notification, however many items were removed.
            base.OnClearComplete();

            // Raise changed event to bubble up the event
            this.OnPropertyChanged(new PropertyChangedEventArgs(CustomConstants.TOOLCOLLECTION_CHANGED));
        }

        /// <summary>
        /// Occurs when an item, whose property has changed, is removed.
        /// </summary>
        /// <param name="index">The zero-based index of the item to remove.</param>
        /// <param name="value">The object to remove.</param>
        protected override void OnRemove(int index, object value)
        {
            ((Tool)value).PropertyChanged -= new PropertyChangedEventHandler(this.OnItemPropertyChanged);
            // The handler was detached just above, so the removed tool stops raising collection
            // notifications.
            base.OnRemove(index, value);
        }

        /// <summary>
        /// Determines whether a Tool is in the ToolCollection.
        /// </summary>
        /// <param name="value">The Tool to locate in the ToolCollection.</param>
        /// <returns>True if the Tool is found in the ToolCollection; otherwise, false.</returns>
        public bool Contains(Tool value)
        {
            return List.Contains(value);
        }

        /// <summary>
        /// Gets or sets the element at the specified index.
        /// </summary>
        public Tool this[int index]
        {
            get
            {
                // The appropriate item is retrieved from the List object and
                // explicitly cast to the Tool type, then returned to the 
                // caller.
                if ((index >= 0) && (index < List.Count))
                {
                    return (Tool)List[index];
                }
                else
                {
                    // Negative indices and indices equal to or above Count are rejected.
                    throw new ArgumentOutOfRangeException();
                }
            }
            set
            {
                // The appropriate item is set in the List object.
                if ((index >= 0) && (index < List.Count))
                {
                    ((Tool)List[index]).PropertyChanged -= new PropertyChangedEventHandler(this.OnItemPropertyChanged);
                    ((Tool)List[index]).Dispose();
                    // The old tool has already been disposed at this point, so callers must not
                    // keep using the tool they replaced.
                    List[index] = value;
                    value.PropertyChanged += new PropertyChangedEventHandler(this.OnItemPropertyChanged);
                    this.OnPropertyChanged(new PropertyChangedEventArgs(CustomConstants.TOOLCOLLECTION_CHANGED));
                }
                else
                {
                    // The range check comes before Dispose, so a rejected index leaves the
                    // existing tool untouched.
                    throw new ArgumentOutOfRangeException();
                }
            }
        }

        #region Implementation of INotifyPropertyChanged
        #region Public Event Handlers
        /// <summary>
        /// Occurs when a property value changes.
        /// </summary>
        public event PropertyChangedEventHandler PropertyChanged
        {
            // Synchronized locks on this instance, so concurrent subscribes and unsubscribes do
            // not lose handlers.
            [MethodImpl( MethodImplOptions.Synchronized )]
            add
            {
                propertyChanged += value;
            }
            [MethodImpl( MethodImplOptions.Synchronized )]
            remove
            {
                propertyChanged -= value;
            }
        }
        #endregion Public Event Handlers

        #region Event Triggers
        /// <summary>
        /// Notifies subscribers that the value for the specified property has changed.
        /// </summary>
        /// <param name="e">The PropertyChangedEventArgs for this event.</param>
        /// <remarks>
        /// <para>Control authors can use this method to notify the container that a
        /// particular property value has changed.</para>
        /// <para>Other clients can also subscribe to this event.</para>
        /// </remarks>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        protected virtual void OnPropertyChanged(PropertyChangedEventArgs e)
        {
            // With no subscribers, the notification is skipped.
            if ( this.propertyChanged != null )
            {
                this.propertyChanged( this, e );
            }
        }
        #endregion Event Triggers
        #endregion Implementation of INotifyPropertyChanged

        #region Implementation of IDispose

        /// <summary>
        /// Disposes this instane of ToolCollection.
        /// </summary>
        [EditorBrowsable( EditorBrowsableState.Advanced )]
        public void Dispose()
        {
            this.Dispose( true );
            // prevent finalization of disposed instance:
            GC.SuppressFinalize( this );
        }

        /// <summary>
        /// Called when the object is being disposed. Clients should use
        /// IDispose::Dispose() to dispose this object.
        /// </summary>
        /// <param name="bDisposing">
        /// True when deterministically called, False when
        /// non-deterministically called
        /// </param>
        protected virtual void Dispose(bool bDisposing)
        {
            // This guard makes a second Dispose call do nothing.
            if( !m_disposed )
            {
                if( bDisposing )
                {
                    // Clear is only called on explicit disposal. During finalization the tools may
                    // already have been finalized, so they are left alone.
                    this.Clear();
                }

                // This is set on both paths, so a later finalizer call does not clear the list
                // again.
                this.m_disposed = true;
            }
            return;
        }

        /// <summary>
        /// Finalizes this instance of ToolCollection.
        /// </summary>
        ~ToolCollection()
        {
            // false means managed members, such as the tools and their handlers, are not touched.
            this.Dispose( false );
        }
        #endregion Implementation of IDispose
    }
}
