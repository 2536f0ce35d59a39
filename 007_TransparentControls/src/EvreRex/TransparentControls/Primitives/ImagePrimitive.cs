/*
 * Draws a PNG image inside the primitive's bounds, loading it from a file path or from an embedded
 * resource name. Setting either source property disposes the held image, creates a new one for a
 * non-empty value and raises the change notification, so the last source set replaces the other.
 * Disposal releases the image.
 */
using System;
using System.Drawing;
using System.Reflection;
using EvreRex.Common;

namespace EvreRex.TransparentControls.Primitives {
	public class ImagePrimitive:  PrimitiveBase, IDisposable {
		#region Fields
		private PngImage myPngImage;
		private bool disposed;
		#endregion
		#region Ctor & Dtor
		public ImagePrimitive() {
		}
		#endregion
		#region Properties
		public string ImageFromFile {
			get {
				return myPngImage == null ? string.Empty : myPngImage.ImageFromFile;
			}
			set {
				if(myPngImage != null) {
					myPngImage.Dispose();
					myPngImage = null;
				}
				if(!string.IsNullOrEmpty(value)) {
					myPngImage = new PngImage();
					myPngImage.ImageFromFile = value;
				}

				OnChanged(EventArgs.Empty);
			}
		}
		/// <summary>
		/// Under the component model's naming convention, the property is serialized only when
		/// non-empty, and a reset clears it.
		/// </summary>
		protected virtual bool ShouldSerializeImageFromFile() {
			return !string.IsNullOrEmpty(ImageFromFile);
		}
		protected virtual void ResetImageFromFile() {
			ImageFromFile = string.Empty;
		}
		public string ImageFromResx {
			get {
				return myPngImage == null ? string.Empty : myPngImage.ImageFromResx;
			}
			set {
				if(myPngImage != null) {
					myPngImage.Dispose();
					myPngImage = null;
				}
				if(!string.IsNullOrEmpty(value)) {
					myPngImage = new PngImage();
					// The resource is looked up in the assembly whose code called this setter, not
					// in this library.
					myPngImage.SetImageFromResx(System.Reflection.Assembly.GetCallingAssembly(), value);
				}

				OnChanged(EventArgs.Empty);
			}
		}
		protected virtual bool ShouldSerializeImageFromResx() {
			return !string.IsNullOrEmpty(ImageFromResx);
		}
		protected virtual void ResetImageFromResx() {
			ImageFromResx = string.Empty;
		}
		#endregion
		#region Methods
		protected override void DrawContent(Graphics graphics, Color color, Rectangle myGfxBounds) {
			if(myPngImage != null) {
				myPngImage.Draw(graphics, myGfxBounds);
			}
		}
		#endregion
		#region IDisposable Members

		public void Dispose() {
			Dispose(true);
			GC.SuppressFinalize(this);
		}
		protected virtual void Dispose(bool disposing) {
			if(!disposed) {
				if(disposing) {
					if(myPngImage != null) {
						myPngImage.Dispose();
						myPngImage = null;
					}
				}
				disposed = true;
			}
		}
		/// <summary>
		/// Passing false skips the managed image and only sets the flag.
		/// </summary>
		~ImagePrimitive() {
			Dispose(false);
		}
		#endregion
	}
}
