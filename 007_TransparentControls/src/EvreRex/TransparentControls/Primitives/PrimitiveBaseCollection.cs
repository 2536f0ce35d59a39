using System;
using System.ComponentModel;
using System.Collections;
using System.Drawing;

namespace EvreRex.TransparentControls.Primitives 
{
    /// <summary>
    /// Owns its items: it subscribes to their Changed event and disposes them when they are removed
    /// or cleared.
    /// </summary>
    public class PrimitiveBaseCollection : CollectionBase, INotifyPropertyChanged
	{
        private PropertyChangedEventHandler _PropertyChangedEvent;
        private bool disposed;		// to detect redundant calls

        public PrimitiveBaseCollection()
            : base()
        {
            disposed = false;
        }

        public event PropertyChangedEventHandler PropertyChanged
        {
            // Synchronized add and remove lock on the instance, so concurrent subscriptions do not
            // lose handlers.
            [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add
            {
                _PropertyChangedEvent = ((PropertyChangedEventHandler)System.Delegate.Combine(_PropertyChangedEvent, value));
            }
            [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove
            {
                _PropertyChangedEvent = ((PropertyChangedEventHandler)System.Delegate.Remove(_PropertyChangedEvent, value));
            }
        }

        protected virtual void OnPropertyChanged(PropertyChangedEventArgs e)
        {
            if (_PropertyChangedEvent != null)
                _PropertyChangedEvent(this, e);
        }

        public int Add(PrimitiveBase value)
        {
            return List.Add(value);
        }

        public int IndexOf(PrimitiveBase value)
        {
            return List.IndexOf(value);
        }

        public void Insert(int index, PrimitiveBase value)
        {
            List.Insert(index, value);
        }

        public bool Contains(PrimitiveBase value)
        {
            return List.Contains(value);
        }

        public PrimitiveBase this[int index]
        {
            get
            {
                if (index >= 0 && index < List.Count)
                {
                    return (PrimitiveBase)List[index];
                }
                else
                {
                    throw new ArgumentOutOfRangeException();
                }
            }
            set
            {
                if (index >= 0 && index < List.Count)
                {
                    List[index] = value;
                }
                else
                {
                    throw new ArgumentOutOfRangeException();
                }
            }
        }

        /// <summary>
        /// CollectionBase calls this before the list is emptied, so the items are still there to
        /// visit. Clear does not go through OnRemoveComplete, so this is the only place cleared
        /// items are unhooked and disposed.
        /// </summary>
        protected override void OnClear()
        {
            base.OnClear();
            PrimitiveBase oprimitive = null;
            foreach (object item in List)
            {
                oprimitive = item as PrimitiveBase;
                if (oprimitive != null)
                {
                    // A fresh delegate for the same method and target compares equal, so this
                    // removes the handler attached when the item was added.
                    oprimitive.Changed -= new EventHandler(prim_Changed);
                    if (oprimitive is IDisposable)
                    {
                        (oprimitive as IDisposable).Dispose();
                    }
                    oprimitive = null;
                }
            }
        }

        /// <summary>
        /// Raised once after the whole list is empty, not once per item.
        /// </summary>
        protected override void OnClearComplete()
        {
            PropertyChangedEventArgs s = new PropertyChangedEventArgs("Clear");
            this.OnPropertyChanged(s);
        }

        protected override void OnInsertComplete(int index, object value)
        {
            PrimitiveBase prim = value as PrimitiveBase;
            if (prim != null)
            {
                prim.Changed += new EventHandler(prim_Changed);
                // Raised after the item is already in the list and subscribed.
                PropertyChangedEventArgs s = new PropertyChangedEventArgs("ItemAdded");
                this.OnPropertyChanged(s);
            }
            base.OnInsertComplete(index, value);
        }

        /// <summary>
        /// Remove and RemoveAt dispose the item, so a caller must not reuse it after removing it.
        /// </summary>
        protected override void OnRemoveComplete(int index, object value)
        {
            PrimitiveBase prim = value as PrimitiveBase;
            if (prim != null)
            {
                prim.Changed -= new EventHandler(prim_Changed);
                if (prim is IDisposable)
                {
                    (prim as IDisposable).Dispose();
                }
                prim = null;
                // Raised only after the item is unhooked and disposed.
                PropertyChangedEventArgs s = new PropertyChangedEventArgs("ItemRemoved");
                this.OnPropertyChanged(s);
            }
            base.OnRemoveComplete(index, value);
        }

        public void Dispose() 
		{
			// Do not change this code. Put cleanup code in Dispose(bool bDisposing) below.
			Dispose(true);
			GC.SuppressFinalize(this);
		}

		// 
		// Dispose( Boolean bDisposing ) executes in two distinct scenarios. 
		// If bDisposing equals true, the method has been called directly 
		// or indirectly by a user's code. Managed and unmanaged resources 
		// can be disposed. 
		// If bDisposing equals false, the method has been called by the 
		// runtime from inside the destructor and you should not reference 
		// other objects. Only unmanaged resources can be disposed. 
		protected virtual void Dispose( bool bDisposing ) 
		{
			// Check to see if Dispose has already been called. 
			if (!disposed) 
			{
				if (bDisposing) 
				{
					// Dispose managed resources.
					foreach (IDisposable item in this)
					{
						item.Dispose();
					}
				}
                // Set on both paths, so a later Dispose call after finalization, or a second call,
                // does nothing.
                disposed = true;
			}
		}

		// Use C# destructor syntax for finalization code.
		// This destructor will run only if the Dispose method 
		// does not get called.
		// It gives your base class the opportunity to finalize.
		// Do not provide destructors in types derived from this class.
		~PrimitiveBaseCollection()      
		{
			// Do not re-create Dispose clean-up code here.
			// Calling Dispose(false) is optimal in terms of
			// readability and maintainability.
			Dispose(false);
		}

        /// <summary>
        /// Every item's change is reported under the single name "c", and the sender is the
        /// collection, not the item.
        /// </summary>
        private void prim_Changed(object sender, EventArgs e)
        {
            this.OnPropertyChanged(new PropertyChangedEventArgs("c"));
        }

        #region PublicMethods
        /// <summary>
        /// Items are drawn in list order, index 0 first, all with the same offset.
        /// </summary>
        public void Draw(Graphics gfx, Point parentOffset)
        {
            foreach (PrimitiveBase child in List)
            {
                child.Draw(gfx, parentOffset);
            }
        }

        public void ResizeItems(float dW, float dH)
        {
            foreach (PrimitiveBase child in List)
            {
                child.ParentResized(dW, dH);
            }
        }

        public void ScaleItems(SizeF scaleFactor)
        {
            foreach (PrimitiveBase child in List)
            {
                child.ScalePrimitive(scaleFactor);
            }
        }
        #endregion
	}
}
