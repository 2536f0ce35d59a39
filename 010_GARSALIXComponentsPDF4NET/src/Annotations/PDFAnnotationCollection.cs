using GARSALIX.Components.PDF4NET.Cos;
using GARSALIX.Components.PDF4NET.Graphics.Shapes;

namespace GARSALIX.Components.PDF4NET.Annotations
{
	/// <summary>
	/// The annotations of a page, kept in step with the page's /Annots array.
	/// </summary>
	public class PDFAnnotationCollection : PDFCollection<PDFAnnotation, PDFPage>
	{
		internal PDFAnnotationCollection(PDFPage page)
			: base(page)
		{
		}

		private PDFArray Annots
		{
			get
			{
				PDFArray annots = Parent.Dictionary.GetArray("/Annots", null);
				if (annots == null)
				{
					annots = new PDFArray();
					Parent.Dictionary.SetArray("/Annots", annots);
				}
				return annots;
			}
		}

		protected override void InsertItem(int index, PDFAnnotation item)
		{
			base.InsertItem(index, item);
			item.Page = Parent;
			Annots.Insert(index, item.AnnotationObject);
			item.AnnotationObject.Dictionary.SetCosObject("/P", Parent.RawGraphicsContainer);
		}

		protected override void SetItem(int index, PDFAnnotation item)
		{
			base.SetItem(index, item);
			Annots[index] = item.AnnotationObject;
		}

		protected override void RemoveItem(int index)
		{
			base.RemoveItem(index);
			Annots.RemoveAt(index);
		}

		protected override void ClearItems()
		{
			base.ClearItems();
			Parent.Dictionary.Remove("/Annots");
		}
	}

	/// <summary>
	/// Annotation flags (/F).
	/// </summary>
	[System.Flags]
	public enum PDFAnnotationFlags
	{
		None = 0,
		Invisible = 1,
		Hidden = 2,
		Print = 4,
		NoZoom = 8,
		NoRotate = 16,
		NoView = 32,
		ReadOnly = 64,
		Locked = 128,
		ToggleNoView = 256
	}

	/// <summary>
	/// The normal appearance of an annotation: a form XObject.
	/// </summary>
	public class PDFAnnotationAppearance : PDFFormXObject
	{
		private PDFRotationMode rotation = PDFRotationMode.NotSpecified;

		public PDFAnnotationAppearance()
		{
		}

		internal PDFAnnotationAppearance(PDFCosObject rawAppearance)
			: base(rawAppearance)
		{
		}

		/// <summary>
		/// Gets or sets the rotation the appearance is drawn with.
		/// </summary>
		public PDFRotationMode Rotation
		{
			get { return rotation; }
			set { rotation = value; }
		}
	}
}

namespace PdfInternals
{
	using GARSALIX.Components.PDF4NET.Cos;

	/// <summary>
	/// The standard (stamp) appearances listed by StampAnnotationResourceNames: the resource
	/// named for a stamp's /Name holds the content of its appearance. The resources are not in
	/// the repository (missing art), so none is found and the annotation gets a blank one.
	/// </summary>
	internal static class StandardAppearance
	{
		internal static PDFCosObject Find(PDFDictionary annotation, PDFCosObject defaultAppearance)
		{
			if (annotation.GetString("/Subtype", "") != "/Stamp")
				return defaultAppearance;
			System.Reflection.FieldInfo field = typeof(GARSALIX.Components.PDF4NET.StampAnnotationResourceNames).GetField(annotation.GetString("/Name", "/Draft").Substring(1) + "Appearance");
			System.IO.Stream resource = field == null ? null : typeof(StandardAppearance).Assembly.GetManifestResourceStream((string)field.GetValue(null));
			if (resource == null)
				return defaultAppearance;
			using (System.IO.MemoryStream content = new System.IO.MemoryStream())
			{
				resource.CopyTo(content);
				PDFCosObject appearance = new PDFCosObject();
				appearance.Stream = content.ToArray();
				return appearance;
			}
		}
	}
}
