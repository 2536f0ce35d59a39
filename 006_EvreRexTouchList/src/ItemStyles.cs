using System;
using System.Drawing;
using System.Collections;
using System.ComponentModel;

namespace EvreRex.TouchList
{
    /// <summary>
    /// Encapsulates a named collection of styles that can be used for 
    /// visualizing <see cref="EvreRex.TouchList.ListItem">list items</see>.
    /// </summary>
    public class ItemStyles :  CollectionBase, INotifyPropertyChanged, IDisposable
    {
        #region Constructor(s)
        /// <summary>
        /// Initializes an instance of the <see cref="EvreRex.TouchList.ItemStyles">ItemStyles</see> class.
        /// </summary>
        public ItemStyles()
        {
        }

        /// <summary>
        /// Initializes an instance of the <see cref="EvreRex.TouchList.ItemStyles">ItemStyles</see> class
        /// with the given capacity.
        /// </summary>
        /// <param name="capacity">The initial capacity of the collection.</param>
        public ItemStyles(int capacity)
            : base(capacity)
        {
        }
        #endregion

        #region Event(s)
        private PropertyChangedEventHandler _propertyChanged;

        /// <summary>
        ///  Event sinks can use this event to monitor property changes in the collection.
        /// </summary>
        public event PropertyChangedEventHandler PropertyChanged
        {
            // Synchronized locks the instance, so concurrent subscribe and unsubscribe calls
            // cannot lose a handler from the multicast delegate.
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add { _propertyChanged += value; }

            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove { _propertyChanged -= value; }
        }

        /// <summary>
        /// Raises the PropertyChanged event when one of the <see cref="EvreRex.TouchList.ItemStyle">items</see>
        /// in the collection changes.
        /// </summary>
        /// <param name="e">Event arguments for the PropertyChanged event.
        /// </param>
        protected virtual void OnPropertyChanged(ItemStyleChangedEventArgs e)
        {
            if (_propertyChanged != null)
            {
                _propertyChanged(this, e);
            }
        }
        #endregion

        #region Indexer
        /// <summary>
        /// Returns the <see cref="EvreRex.TouchList.ItemStyle">ItemStyle</see>
        /// at the given index.
        /// </summary>
        /// <param name="index">The index of the style to retrieve.</param>
        /// <returns>If the given index is within range, returns the <see cref="EvreRex.TouchList.ItemStyle">ItemStyle</see>
        /// at the given index; otherwise, returns null.
        /// </returns>
        public ItemStyle this[int index]
        {
            get
            {
                // An out-of-range index yields null instead of throwing. An entry that is not an
                // ItemStyle also yields null.
                if (index >= 0 && index < base.List.Count)
                {
                    return base.List[index] as ItemStyle;
                }
                return null;
            }
            set
            {
                // Unlike the getter, the setter does not check the range; an out-of-range index
                // throws from the base list.
                ItemStyle oldStyle = base.List[index] as ItemStyle;
                base.List[index] = value;
                if (oldStyle != null)
                    oldStyle.PropertyChanged -= new System.ComponentModel.PropertyChangedEventHandler(anItemStyle_PropertyChanged);
                if (value != null)
                    value.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(anItemStyle_PropertyChanged);
            }
        }
        #endregion

        #region Methods
        /// <summary>
        /// Adds an <see cref="EvreRex.TouchList.ItemStyle">ItemStyle</see> to the 
        /// end of the <see cref="EvreRex.TouchList.ItemStyles">ItemStyles</see>.
        /// </summary>
        /// <param name="anItem">The item to be added to the end of the ItemStyles.</param>
        /// <returns>The position at which the value has been added.</returns>
        public int Add(ItemStyle anItem)
        {
            return base.List.Add(anItem);
        }

        /// <summary>
        /// Determines if the <see cref="EvreRex.TouchList.ItemStyles">ItemStyles</see> contains
        /// a given <see cref="EvreRex.TouchList.ItemStyle">ItemStyle</see>.
        /// </summary>
        /// <param name="anItem">The ItemStyle to locate in the ItemStyles.</param>
        /// <returns>true if the ItemStyle is found in the ItemStyles; otherwise, false.</returns>
        public virtual bool Contains(ItemStyle anItem)
        {
            return base.List.Contains(anItem);
        }

        /// <summary>
        /// Returns the index of a particular <see cref="EvreRex.TouchList.ItemStyle">ItemStyle</see>.
        /// </summary>
        /// <param name="anItem">The ItemStyle to locate in the ItemStyles.</param>
        /// <returns>The zero-based index of the ItemStyle, if found; otherwise, -1.</returns>
        public virtual int IndexOf(ItemStyle anItem)
        {
            return base.List.IndexOf(anItem);
        }

        /// <summary>
        /// Inserts an <see cref="EvreRex.TouchList.ItemStyle">ItemStyle</see> into the
        /// <see cref="EvreRex.TouchList.ItemStyles">ItemStyles</see> at the specified index.
        /// </summary>
        /// <param name="index">The index to insert the ItemStyle.</param>
        /// <param name="anItem">The ItemStyle to insert into the ItemStyles.</param>
        public virtual void Insert(int index, ItemStyle anItem)
        {
            base.List.Insert(index, anItem);
        }

        /// <summary>
        /// Removes an <see cref="EvreRex.TouchList.ItemStyle">ItemStyle</see> from 
        /// the <see cref="EvreRex.TouchList.ItemStyles">ItemStyles</see>.
        /// </summary>
        /// <param name="anItem">The ItemStyle to remove from the ItemStyles.</param>
        public virtual void Remove(ItemStyle anItem)
        {
            base.List.Remove(anItem);
        }

        /// <summary>
        /// Handles parent actions before all items are removed.
        /// </summary>
        protected override void OnClear()
        {
            // Remove event sink on each ItemStyle
            base.OnClear();
            ItemStyle anItemStyle;
            foreach (object value in base.List)
            {
                anItemStyle = value as ItemStyle;
                if (anItemStyle != null)
                {
                    anItemStyle.PropertyChanged -= new System.ComponentModel.PropertyChangedEventHandler(anItemStyle_PropertyChanged);
                    if (anItemStyle != null)
                    {
                        anItemStyle.Dispose();
                    }
                }
            }
        }

        /// <summary>
        /// Handles parent actions after all items have been removed.
        /// </summary>
        protected override void OnClearComplete()
        {
            base.OnClearComplete();
            // Clearing raises one AllItemStylesRemoved notice rather than one OnRemoveComplete per
            // style, because the base class's Clear bypasses the single-item remove hooks.
            OnPropertyChanged(new ItemStyleChangedEventArgs("ItemStyles", ItemChangeType.AllItemStylesRemoved));
        }

        /// <summary>
        /// Handles parent actions after a single item has been inserted.
        /// </summary>
        /// <param name="index">The zero-based index at which to insert value. </param>
        /// <param name="value">The new value of the element at index.</param>
        protected override void OnInsertComplete(int index, object value)
        {
            ItemStyle aStyle = value as ItemStyle;
            if (aStyle != null)
            {
                // Subscribing here lets edits inside a style reach this collection's listeners. It
                // must be matched by the unsubscribe in OnRemoveComplete, or the style keeps this
                // collection reachable.
                aStyle.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(anItemStyle_PropertyChanged);
            }
            base.OnInsertComplete(index, value);
            // Raised after the base call, so listeners already see the style in the list.
            OnPropertyChanged(new ItemStyleChangedEventArgs("ItemStyles", ItemChangeType.ItemStyleInserted));
        }

        /// <summary>
        /// Each style's own property name is dropped; listeners only learn that content changed.
        /// The null check avoids building event arguments when nobody is listening.
        /// </summary>
        private void anItemStyle_PropertyChanged(object sender, System.ComponentModel.PropertyChangedEventArgs e)
        {
            if (_propertyChanged != null)
                OnPropertyChanged(new ItemStyleChangedEventArgs(String.Empty, ItemChangeType.ContentChanged));
        }

        /// <summary>
        /// Handles parent actions after a single item has been removed.
        /// </summary>
        /// <param name="index">The zero-based index at which value can be found.</param>
        /// <param name="value">The current value of the element at index.</param>
        protected override void OnRemoveComplete(int index, object value)
        {
            ItemStyle aStyle = value as ItemStyle;
            if (aStyle != null)
            {
                // A new delegate over the same target and method compares equal to the one added
                // on insert, so this detaches that subscription.
                aStyle.PropertyChanged -= new System.ComponentModel.PropertyChangedEventHandler(anItemStyle_PropertyChanged);
            }
            base.OnRemoveComplete(index, value);
            // Raised after the base call, so listeners already see the style gone from the list.
            OnPropertyChanged(new ItemStyleChangedEventArgs("ItemStyles", ItemChangeType.OneItemStyleRemoved));
        }

        private void OnStyleChanged(object sender, ItemStyleChangedEventArgs e)
        {
            OnPropertyChanged(e);
        }
        #endregion

        #region IDisposable Members
        private bool disposed = false;

        /// <summary>
        /// When overridden in a derived class, releases the unmanaged resources used by the
        /// <see cref="EvreRex.TouchList.ItemStyles">ItemStyles</see> and optionally releases the managed resources. 
        /// </summary>
        protected virtual void Dispose( bool bDisposing )
        {
            // The flag makes repeated Dispose calls do nothing after the first.
            if(!disposed)
            {
                // On the finalizer path other managed objects may already be finalized, so the
                // styles are only cleared when disposing explicitly.
                if(bDisposing)
                {
                    // Clear runs OnClearComplete, which also notifies listeners with
                    // AllItemStylesRemoved.
                    base.Clear();
                }
                disposed = true;
            }
        }

        /// <summary>
        /// Performs application-defined tasks associated with freeing, releasing, or resetting unmanaged resources.
        /// </summary>
        public void Dispose()
        {
            Dispose(true);
            // The managed cleanup is already done, so the finalizer need not run.
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// Destructor for <see cref="EvreRex.TouchList.ItemStyles">ItemStyles</see> class.
        /// </summary>
        ~ItemStyles()
        {
            // False means only this object's own state is touched, never the contained styles.
            Dispose(false);
        }
        #endregion

        #region Scaling
        /// <summary>
        /// Scales both the size and the position of the <see cref="EvreRex.TouchList.ItemStyle">ItemStyles</see>.
        /// </summary>
        /// <param name="scaleFactor">A SizeF to specify scaling factor</param>
        public void ScaleItems(SizeF scaleFactor)
        {
            // Every entry is cast to ItemStyle. The collection only forwards the factor; each
            // style applies it itself.
            foreach (ItemStyle aStyle in List)
            {
                aStyle.Scale(scaleFactor);
            }
        }

        /// <summary>
        /// Resizes all <see cref="EvreRex.TouchList.ItemStyle">ItemStyles</see>.
        /// </summary>
        /// <param name="dW">The loosy percentage to the width.</param>
        /// <param name="dH">The loosy percentage to the height.</param>
        public void ResizeItems(float dW, float dH)
        {
            // Each style applies the width and height deltas itself; the collection only passes
            // them on unchanged.
            foreach (ItemStyle aItemStyle in List)
            {
                aItemStyle.Resize(dW, dH);
            }
        }
        #endregion
    }
}
