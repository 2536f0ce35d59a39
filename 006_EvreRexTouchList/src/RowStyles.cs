/*
 * Keeps a typed list of RowStyle on top of CollectionBase and passes on their change
 * notifications. The insert and remove hooks attach and detach a handler on each style's
 * PropertyChanged, and that handler re-raises the event from this collection, so one subscriber
 * here hears every contained style. Each insert, removal and clear also raises its own event with
 * a change type. Dispose clears the list without disposing the styles it held.
 */
using System;
using System.Collections.Generic;
using System.Collections;
using System.Drawing;
using System.ComponentModel;

namespace EvreRex.TouchList
{
    public class RowStyles : CollectionBase, INotifyPropertyChanged, IDisposable
    {
        #region fields
        private bool Mdisposed;
        #endregion

        #region constructors
        public RowStyles() { }
        public RowStyles(int capacity) : base(capacity) { }

        /// <summary>
        /// The argument is not stored; this behaves like the parameterless constructor.
        /// </summary>
        public RowStyles(TouchList aParent)
        {
        }
        #endregion

        #region events
        public event PropertyChangedEventHandler PropertyChanged;
        protected virtual void OnPropertyChanged(PropertyChangedEventArgs e)
        {
            if (this.PropertyChanged != null)
                this.PropertyChanged(this, e);
        }
        #endregion

        #region public properties
        public RowStyle this[int index]
        {
            get
            {
                // Out-of-range reads, including negative indexes, return null instead of throwing.
                if ((index >= 0) && (index < this.List.Count))
                {
                    return (RowStyle)this.List[index];
                }
                else
                {
                    return null;
                }
            }
            set
            {
                this.List[index] = value;
            }
        }
        #endregion

        #region public methods
        public int Add(RowStyle anItem)
        {
            // Returns the new item's index; going through List makes CollectionBase call
            // OnInsertComplete, which subscribes the style.
            return this.List.Add(anItem);
        }

        public virtual bool Contains(RowStyle anItem)
        {
            return this.List.Contains(anItem);
        }

        public virtual int IndexOf(RowStyle anItem)
        {
            return this.List.IndexOf(anItem);
        }

        public virtual void Insert(int index, RowStyle anItem)
        {
            this.List.Insert(index, anItem);
        }

        public virtual void Remove(RowStyle anItem)
        {
            this.List.Remove(anItem);
        }

        public void ScaleItems(SizeF scaleFactor)
        {
            // RowStyle.Scale raises no events, so scaling produces no notifications.
            foreach (RowStyle RowStyle in this.List)
            {
                RowStyle.Scale(scaleFactor);
            }
        }
        
        #endregion

        #region protected 
        /// <summary>
        /// CollectionBase calls OnClear before emptying its inner list, so the styles can still be
        /// enumerated and unsubscribed here.
        /// </summary>
        protected override void OnClear()
        {
            // here we need to decouple the RowStyles from the collection

            base.OnClear();
            RowStyle RoStyle;
            foreach (object o in this.List)
            {
                RoStyle = o as RowStyle;
                if (RoStyle != null)
                {
                    RoStyle.PropertyChanged -= new PropertyChangedEventHandler(this.MRowStyle_PropertyChanged);
                }
            }
        }

        protected override void OnClearComplete()
        {
            base.OnClearComplete();
            // A single event covers the whole clear instead of one per style; the property name is
            // "None".
            this.OnPropertyChanged(new ItemStyleChangedEventArgs("None", ItemChangeType.AllItemStylesRemoved));

        }

        protected override void OnInsertComplete(int index, object value)
        {
            // couple the rowstyles to the control, here
            base.OnInsertComplete(index, value);
            RowStyle RoStyle = value as RowStyle;
            if (RoStyle != null)
            {
                // One handler is added per insert, so inserting the same instance twice attaches
                // it twice and its events are forwarded twice.
                RoStyle.PropertyChanged += new PropertyChangedEventHandler(this.MRowStyle_PropertyChanged);
            }

            this.OnPropertyChanged(new ItemStyleChangedEventArgs("None", ItemChangeType.ItemStyleInserted));

        }

        protected override void OnRemoveComplete(int index, object value)
        {
            // decouple the RowStyles passed in
            base.OnRemoveComplete(index, value);
            RowStyle RoStyle = value as RowStyle;
            if (RoStyle != null)
            {
                // Detaching here stops a removed style from reporting through this collection.
                RoStyle.PropertyChanged -= new PropertyChangedEventHandler(this.MRowStyle_PropertyChanged);
            }

            this.OnPropertyChanged(new ItemStyleChangedEventArgs("None", ItemChangeType.OneItemStyleRemoved));
        }
        #endregion

        #region explicit interface implementations
        private void MRowStyle_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            // The args are passed on unchanged, so the sender becomes the collection while the
            // change type from the style is kept.
            this.OnPropertyChanged(e);
        }
        protected virtual void Dispose(bool bDisposing)
        {
            if (!this.Mdisposed)
            {
                if (bDisposing)
                {
                    // Dispose managed resources here
                    base.Clear();
                }

                this.Mdisposed = true;
            }
        }
        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }
        ~RowStyles()
        {
            Dispose(false);
        }
        #endregion

    }
}
