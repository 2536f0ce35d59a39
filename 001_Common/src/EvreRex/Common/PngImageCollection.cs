using System;
using System.Collections.Generic;
using System.Collections;
using System.ComponentModel;

namespace EvreRex.Common
{
    /// <summary>
    /// Typed list of PngImage that forwards each image's PropertyChanged with a
    /// "PngImageCollection_" prefix and disposes the images it removes or still holds at Dispose.
    /// </summary>
    public class PngImageCollection : CollectionBase, INotifyPropertyChanged, IDisposable
    {
        private PropertyChangedEventHandler m_PropertyChanged;
        private bool m_Disposed;
        
        public PngImageCollection() : base()
        {
            m_Disposed = false;            
        }

        public event PropertyChangedEventHandler PropertyChanged 
        {
            add { m_PropertyChanged += value; }
            remove { m_PropertyChanged -= value; }
        }

        protected virtual void OnPropertyChanged(PropertyChangedEventArgs e)
        {
            //
            // Calls Microsoft's muticast delegate mechanism to event all registered subscribers.
            if (m_PropertyChanged != null)
            {
                m_PropertyChanged(this, e);
            }
        }

		/// <summary>
		/// Adding through List runs OnInsertComplete, which subscribes to the image and raises
		/// "PngImageCollection_OnInserted".
		/// </summary>
		public int Add(PngImage value)
		{
			return List.Add(value);
		}

		public int IndexOf(PngImage value)
		{
			return List.IndexOf(value);
		}

		public void Insert(int index, PngImage value)
		{
			List.Insert(index, value);
		}

		public bool Contains(PngImage value)
		{
			return List.Contains(value);
		}

		/// <summary>
		/// Indexes outside 0 to Count-1 throw ArgumentOutOfRangeException for both get and set.
		/// </summary>
		public PngImage this[int index]
		{
			get
			{
				if (index >= 0 && index < List.Count)
				{
                    return (PngImage)List[index];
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
                    // Replacing through the indexer runs OnSetComplete, which moves the subscription
                    // to the new image and disposes the replaced one.
                    List[index] = value;
                }
                else
                {
                    throw new ArgumentOutOfRangeException();
                }
			}
		}

		protected override void OnClear()
		{
			base.OnClear();

			foreach (Object item in List)
			{
				PngImage png          = item as PngImage;
                if (png != null)
                {
                    png.PropertyChanged -= new PropertyChangedEventHandler(png_PropertyChanged);
                    png.Dispose();
                    png = null;
                }
			}

		}

		protected override void OnClearComplete()
		{
            // Raised once per Clear, after the base list has been emptied.
            PropertyChangedEventArgs e = new PropertyChangedEventArgs("PngImageCollection_OnCleared");
            OnPropertyChanged(e);
		}

		/// <summary>
		/// Items that are not PngImage can enter through the IList interface; they are stored
		/// without a subscription or event.
		/// </summary>
		protected override void OnInsertComplete(int index, object value)
		{
            PngImage png = value as PngImage;
            if (png != null)
            {
                png.PropertyChanged += new PropertyChangedEventHandler(png_PropertyChanged);
                PropertyChangedEventArgs e = new PropertyChangedEventArgs("PngImageCollection_OnInserted");
                OnPropertyChanged(e);
            }
            
			base.OnInsertComplete(index, value);
		}

		protected override void OnSetComplete(int index, object oldValue, object newValue)
		{
            PngImage oldPng = oldValue as PngImage;
            PngImage newPng = newValue as PngImage;
            if (!Object.ReferenceEquals(oldPng, newPng))
            {
                if (oldPng != null)
                {
                    oldPng.PropertyChanged -= new PropertyChangedEventHandler(png_PropertyChanged);
                    oldPng.Dispose();
                }
                if (newPng != null)
                {
                    newPng.PropertyChanged += new PropertyChangedEventHandler(png_PropertyChanged);
                }
            }

			base.OnSetComplete(index, oldValue, newValue);
		}

		protected override void OnRemoveComplete(int index, object value)
		{
            PngImage png = value as PngImage;
			if (png != null)
			{
                // The handler is detached before disposal, and the removed image is disposed, so
                // callers must not keep using an image after Remove.
                png.PropertyChanged -= new PropertyChangedEventHandler(png_PropertyChanged);
                png.Dispose();
                png = null;
                PropertyChangedEventArgs e = new PropertyChangedEventArgs("PngImageCollection_OnRemoved");
                OnPropertyChanged(e);
			}

			base.OnRemoveComplete(index, value);
		}

        /// <summary>
        /// This method is used to release (dispose) resources of the image control.
        /// </summary>
        public void Dispose()
        {
            // Call custom dispose method with true as argument (managed resources will also be disposed)
            this.Dispose(true);
            // Tell the GC that this instance was manually disposed (dispose was called by program) and
            // thus, make the Garbage Collector prevent the finalizer from being called (more performant)
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// This method contains the logic to dispose resources held by the instance.
        /// This method must not be called by user code, it has to be called by the instance its self.
        /// It is encouraged to call this method when a flat C++ like delete is needed (for example
        /// but not limited to using in a using(){} statement).
        /// </summary>
        /// <param name="bDisposing">True when managed resources should also be released (be disposed)</param>
        protected virtual void Dispose(bool bDisposing)
        {
            // Check if dispose was called by a program (user code) or by Garbage Collector
            if (!m_Disposed)
            {
                // If dispose was called by a program
                if (bDisposing)
                {
                    // Release all resources held by the instance
                    foreach (IDisposable image in this)
                    {
                        // Items stay in the list after disposal; the m_Disposed flag keeps a
                        // second call from disposing them again.
                        image.Dispose();
                    }
                }

                // Set m_Disposed flag. Thus, the method won't be executed again
                // when called again (inside of destructor)
                this.m_Disposed = true;
            }
        }

        // --- Destructor, called by the GC when a class instance gets removed from the managed heap
        ~PngImageCollection()
        {
            // Call custom dispose method with false as argument (only release unmanaged resources)
            Dispose(false);
        }        
        
        /// <summary>
        /// A change to an image's property "X" is raised as "PngImageCollection_X".
        /// </summary>
        private void png_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            this.OnPropertyChanged(new PropertyChangedEventArgs("PngImageCollection_" + e.PropertyName));
        }
    }
}
