/*
 * Holds a PngImageCollection as a designer component and passes the collection's PropertyChanged
 * events on to its own subscribers. The list subscribes to whichever collection it currently holds
 * and moves that subscription when Images is replaced. On disposal it unhooks, disposes and drops
 * the collection, which is what IsDisposed then reports.
 */
using System.ComponentModel;
using System.Windows.Forms;


namespace EvreRex.Common
{
	public class PngImageList :
		Component,
		INotifyPropertyChanged
	{
		private PngImageCollection m_images;
		private bool m_initialized;

		public PngImageList()
		{
			m_images = new PngImageCollection();
			m_images.PropertyChanged += Images_PropertyChanged;
			m_initialized = false;
		}

		#region Events
		public event PropertyChangedEventHandler PropertyChanged;

		protected virtual void OnPropertyChanged(PropertyChangedEventArgs e)
		{
			if (PropertyChanged != null)
			{
				PropertyChanged(this, e);
			}
		}
		#endregion

		#region Properties
		public PngImageCollection Images
		{
			get
			{
				return m_images;
			}
			set
			{
				if (m_images != null)
				{
					m_images.PropertyChanged -= Images_PropertyChanged;
				}
				m_images = value;
				// The value must not be null, because the new collection is subscribed to
				// directly.
				m_images.PropertyChanged += Images_PropertyChanged;
			}
		}

		/// <summary>
		/// True once the list has been disposed; its images are gone then.
		/// </summary>
		public bool IsDisposed
		{
			get { return m_images == null; }
		}
		#endregion

		protected override void Dispose(bool disposing)
		{
			base.Dispose(disposing);

			if (disposing)
			{
				if (m_images != null)
				{
					m_images.PropertyChanged -= Images_PropertyChanged;
					m_images.Dispose();
					// Clearing the field is what makes IsDisposed return true.
					m_images = null;
				}
			}
		}

		private void Images_PropertyChanged(object sender, PropertyChangedEventArgs e)
		{
			if (PropertyChanged != null)
			{
				// The collection, not this list, is passed on as the sender.
				PropertyChanged(sender, e);
			}
		}
	}
}
