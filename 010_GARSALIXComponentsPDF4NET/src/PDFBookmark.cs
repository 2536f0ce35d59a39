using GARSALIX.Components.PDF4NET.Actions;
using GARSALIX.Components.PDF4NET.Cos;

namespace GARSALIX.Components.PDF4NET
{
	/// <summary>
	/// An outline item: title, action and child bookmarks.
	/// </summary>
	public class PDFBookmark
	{
		private PDFCosObject outline;
		private PDFAction action;
		private PDFBookmarkCollection bookmarks;

		public PDFBookmark()
			: this(new PDFCosObject())
		{
		}

		internal PDFBookmark(PDFCosObject outline)
		{
			this.outline = outline;
			action = PDFAction.FromDictionary(outline.Dictionary.GetDictionary("/A", null));
			bookmarks = new PDFBookmarkCollection(this);
		}

		internal PDFCosObject OutlineObject
		{
			get { return outline; }
		}

		internal PDFDictionary Dictionary
		{
			get { return outline.Dictionary; }
		}

		/// <summary>
		/// Gets or sets the title.
		/// </summary>
		public string Title
		{
			get { return outline.Dictionary.GetString("/Title", ""); }
			set { outline.Dictionary.SetString("/Title", value); }
		}

		/// <summary>
		/// Gets or sets the style the title is shown in (/F: italic 1, bold 2).
		/// </summary>
		public PDFBookmarkDisplayStyle DisplayStyle
		{
			get { return (PDFBookmarkDisplayStyle)outline.Dictionary.GetInteger("/F", 0); }
			set { outline.Dictionary.SetInteger("/F", (int)value); }
		}

		/// <summary>
		/// Gets or sets the action run when the bookmark is clicked.
		/// </summary>
		public PDFAction Action
		{
			get { return action; }
			set
			{
				action = value;
				if (value == null)
					outline.Dictionary.Remove("/A");
				else
					outline.Dictionary.SetDictionary("/A", value.Dictionary);
			}
		}

		/// <summary>
		/// Gets the child bookmarks.
		/// </summary>
		public PDFBookmarkCollection Bookmarks
		{
			get { return bookmarks; }
		}
	}

	/// <summary>
	/// The bookmarks under one outline node. Adding or removing a bookmark relinks /First, /Last,
	/// /Prev, /Next, /Parent and /Count of the outline tree.
	/// </summary>
	public class PDFBookmarkCollection : PDFCollection<PDFBookmark, PDFBookmark>
	{
		private PDFDocument document;

		internal PDFBookmarkCollection(PDFBookmark parent)
			: base(parent)
		{
		}

		/// <summary>
		/// Gets or sets the document whose /Outlines root holds the top-level bookmarks.
		/// </summary>
		internal PDFDocument Document
		{
			get { return document; }
			set { document = value; }
		}

		private PDFCosObject ParentObject
		{
			get
			{
				if (Parent != null)
					return Parent.OutlineObject;
				return document != null ? document.File.Parser.DocumentCatalog.Dictionary.GetCosObject("/Outlines", null) : null;
			}
		}

		protected override void InsertItem(int index, PDFBookmark item)
		{
			base.InsertItem(index, item);
			item.Bookmarks.Document = document;
			Relink();
		}

		protected override void RemoveItem(int index)
		{
			base.RemoveItem(index);
			Relink();
		}

		protected override void SetItem(int index, PDFBookmark item)
		{
			base.SetItem(index, item);
			Relink();
		}

		protected override void ClearItems()
		{
			base.ClearItems();
			Relink();
		}

		private void Relink()
		{
			PDFCosObject parent = ParentObject;
			if (parent == null)
				return;
			for (int i = 0; i < Count; i++)
			{
				PDFDictionary d = this[i].Dictionary;
				d.SetCosObject("/Parent", parent);
				if (i > 0) d.SetCosObject("/Prev", this[i - 1].OutlineObject); else d.Remove("/Prev");
				if (i < Count - 1) d.SetCosObject("/Next", this[i + 1].OutlineObject); else d.Remove("/Next");
			}
			if (Count == 0)
			{
				parent.Dictionary.Remove("/First");
				parent.Dictionary.Remove("/Last");
			}
			else
			{
				parent.Dictionary.SetCosObject("/First", this[0].OutlineObject);
				parent.Dictionary.SetCosObject("/Last", this[Count - 1].OutlineObject);
			}
			parent.Dictionary.SetInteger("/Count", Count);
		}
	}
}
