using System;
using System.Collections.Generic;
using GARSALIX.Components.PDF4NET.Cos;

namespace GARSALIX.Components.PDF4NET
{
	/// <summary>
	/// Represents a collection of pages, <see cref="PDFPage"/>, within a PDF file.
	/// </summary>
	/// <remarks>This collection has list properties and methods, just as <see cref="List&lt;PDFPage&gt;">List with PDFPage items</see>. This collection inherits from and implements the <see cref="IList&lt;PDFPage&gt;"/> and <see cref="IPDFCollection&lt;PDFPage&gt;"/> interfaces.</remarks>
	public class PDFPageCollection : PDFCollection<PDFPage, PDFDocument>
	{
		PDFCosObject m_pages;

		internal PDFPageCollection(PDFDocument document, bool createPageCanvas) :
				base(document)
		{
			// The catalog's /Pages node is the root every page added here is parented to; a file
			// without it cannot be edited, so construction fails early.
			this.m_pages = document.File.Parser.DocumentCatalog.Dictionary.GetCosObject("/Pages", (PDFCosObject)null);
			if (this.m_pages == null)
				throw new ArgumentException("Invalid PDF file. The file has no pages.");
			// A /Pages node without /Kids gets an empty array and a zero /Count, so the insert and
			// remove methods below can assume /Kids exists.
			PDFArray kids = m_pages.Dictionary.GetArray("/Kids", null);
			if (kids == null)
			{
				kids = new PDFArray();
				m_pages.Dictionary.SetArray("/Kids", kids);
				m_pages.Dictionary.SetInteger("/Count", 0);
			}
		}

		/// <summary>
		/// Inserts an element into the list at the specified index.
		/// </summary>
		/// <param name="index">The zero-based index at which item should be inserted</param>
		/// <param name="newItem">The item to insert.</param>
		/// <exception cref="ArgumentOutOfRangeException">index is less than 0.
		/// <para>-or -</para>
		/// index is greater than Count.</exception>
		protected override void InsertItem(int index, PDFPage newItem)
		{
			PDFArray kids = m_pages.Dictionary.GetArray("/Kids", null);
			// A page whose raw dictionary is already in /Kids is inserted again in neither list,
			// so /Kids never holds the same page twice and both lists stay index-aligned.
			if (kids.IndexOf(newItem.RawPage) == -1)
			{
				base.InsertItem(index, newItem);
				kids.Insert(index, newItem.RawPage);
				newItem.RawGraphicsContainer.Dictionary.SetCosObject("/Parent", m_pages);
				// /Count always follows the length of /Kids after each change.
				m_pages.Dictionary.SetInteger("/Count", kids.Length);
				newItem.Document = this.Parent;
			}
		}

		protected override void SetItem(int index, PDFPage newItem)
		{
			// The slot is replaced in both the managed list and /Kids, so /Count stays the same;
			// it is rewritten only to keep it in step with /Kids.
			base.SetItem(index, newItem);
			PDFArray kids = m_pages.Dictionary.GetArray("/Kids", null);
			kids[index] = newItem.RawPage;
			newItem.RawGraphicsContainer.Dictionary.SetCosObject("/Parent", m_pages);
			m_pages.Dictionary.SetInteger("/Count", kids.Length);
			newItem.Document = this.Parent;
		}

		/// <summary>
		/// Removes the item at the specified index.
		/// </summary>
		/// <param name="index">The zero-based index of the item to remove.</param>
		/// <exception cref="ArgumentOutOfRangeException">index is less than 0.
		/// <para>-or -</para>
		/// index is equal to or greater than Count.</exception>
		protected override void RemoveItem(int index)
		{
			// The page is detached while it can still be read at this index, before the base
			// removal shifts the list.
			this[index].Document = null;
			base.RemoveItem(index);
			PDFArray kids = m_pages.Dictionary.GetArray("/Kids", null);
			// /Kids still holds the page at this index, so its /Parent link is cut before the
			// array entry is removed.
			PDFCosObject pageDictionary = kids.GetItem(index) as PDFCosObject;
			pageDictionary.Dictionary.Remove("/Parent");
			kids.RemoveAt(index);
			m_pages.Dictionary.SetInteger("/Count", kids.Length);
		}

		/// <summary>
		/// Removes all items from the collection.
		/// </summary>
		protected override void ClearItems()
		{
			// Pages are cleared from both lists, but their /Parent and Document links are left in
			// place.
			base.ClearItems();
			PDFArray kids = m_pages.Dictionary.GetArray("/Kids", null);
			kids.Clear();
			m_pages.Dictionary.SetInteger("/Count", 0);
		}
	}
}
