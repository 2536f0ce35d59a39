/*
 * Holds the data object that one cell of a row draws, together with a Tag and a drawing Offset,
 * and notifies listeners when Data changes. Styles read Data to build their text, and
 * ItemStyleText subtracts Offset from its drawing position.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.ComponentModel;

namespace EvreRex.TouchList
{
    public class RowItem : System.ComponentModel.INotifyPropertyChanged, IDisposable
    {
		
		/// <summary>
		/// Backing delegate for PropertyChanged; add and remove are synchronized on the instance.
		/// </summary>
		private PropertyChangedEventHandler OnPropertyChangedEventHandler;

        private object m_Data;
        private object m_Tag;
        private Point m_Offset = Point.Empty;

        public RowItem()
        {
        }

		public event PropertyChangedEventHandler PropertyChanged
		{
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			add
			{
				OnPropertyChangedEventHandler = (PropertyChangedEventHandler)Delegate.Combine(OnPropertyChangedEventHandler, value);
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			remove
			{
				OnPropertyChangedEventHandler = (PropertyChangedEventHandler)Delegate.Remove(OnPropertyChangedEventHandler, value);
			}
		}



		protected virtual void OnPropertyChanged(PropertyChangedEventArgs anEventArg)
		{
			// Copying the delegate to a local means a handler removed on another thread after the
			// null check cannot make the call fail.
			PropertyChangedEventHandler evh = OnPropertyChangedEventHandler;
			if (evh != null)
				evh(this, anEventArg);
		}


        public object Data
        {
            get
            {
                return m_Data;
            }

            set
            {
				// Reference comparison: assigning a different box that holds an equal value, such
				// as a new boxed 5, still raises PropertyChanged, while reassigning the same
				// reference does not.
				if (m_Data != value)
				{
					m_Data = value;
					OnPropertyChanged(new PropertyChangedEventArgs("Data"));
				}
            }
        }

        /// <summary>
        /// Tag and Offset change without raising PropertyChanged.
        /// </summary>
        public object Tag
        {
            get { return m_Tag; }
            set { m_Tag = value; }
        }

        public Point Offset
        {
            get { return m_Offset; }
            set { m_Offset = value; }
        }

        /// <summary>
        /// Virtual; the base class releases nothing.
        /// </summary>
        public virtual void Dispose()
        {
        }

    }
}
