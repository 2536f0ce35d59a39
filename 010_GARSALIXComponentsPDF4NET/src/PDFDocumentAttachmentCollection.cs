/*
 * Loads and edits the document's embedded-file attachments. The constructor reads the catalog's
 * /Names /EmbeddedFiles name tree and flattens its leaves into one array of alternating key and
 * value entries. It then wraps each value as an attachment. From then on the array and the item
 * list are kept in step: item i sits at array positions 2i (key) and 2i+1 (value). The insert,
 * replace, remove and clear overrides each edit both lists so this pairing holds.
 */
using GARSALIX.Components.PDF4NET.Cos;
using System;
using System.Collections.Generic;

namespace GARSALIX.Components.PDF4NET
{
    /// <summary>
    /// Represents a collection of <see cref="PDFDocumentAttachment"/> objects.
    /// </summary>
    public class PDFDocumentAttachmentCollection : PDFCollection<PDFDocumentAttachment, PDFDocument>
    {
        /// <summary>
        /// Holds the flattened name-tree pairs. It is never null after construction, because an
        /// empty array is made when the document has no embedded files.
        /// </summary>
        private PDFArray m_documentAttachmentArray = null;
        internal PDFDocumentAttachmentCollection(PDFDocument parent)
            : base(parent)
        {
            PDFCosObject catalogObject = parent.File.Parser.DocumentCatalog;
            PDFDictionary namesDictionary = catalogObject.Dictionary.GetDictionary("/Names", null);
            if (namesDictionary != null)
            {
                PDFDictionary embeddedFiles = namesDictionary.GetDictionary("/EmbeddedFiles", null);
                if (embeddedFiles != null)
                {
                    m_documentAttachmentArray = GetAttachmentArray(embeddedFiles);
                }
            }
            if (m_documentAttachmentArray == null)
            {
                m_documentAttachmentArray = new PDFArray();
            }
            // Values sit at odd positions, so start/2 gives the item index; for example, start 4
            // gives item 2. base.InsertItem is called directly so the override does not add a
            // second key and value to an array that already holds them.
            for (int start = 0; start < m_documentAttachmentArray.Length; start += 2)
            {
                PDFCosObject attDict = m_documentAttachmentArray.GetCosObject(start + 1);
                PDFDocumentAttachment documentAttachment = new PDFDocumentAttachment(attDict);
                base.InsertItem(start / 2, documentAttachment);
            }
        }

        /// <summary>
        /// This is the same array the overrides edit, so it lists the current items' keys and
        /// values in item order.
        /// </summary>
        internal PDFArray DocumentAttachmentArray
        {
            get
            {
                return m_documentAttachmentArray;
            }
        }

        private PDFArray GetAttachmentArray(PDFDictionary namesTreeDict)
        {
            PDFArray attachmentArray = new PDFArray();
            FillArray(attachmentArray, namesTreeDict);
            return attachmentArray;
        }

        /// <summary>
        /// Walks the tree depth first with an explicit stack rather than recursion. The visited set
        /// skips any node met a second time, so a tree that points back into itself cannot loop
        /// forever. Null nodes are also skipped.
        /// </summary>
        private void FillArray(PDFArray attachmentArray, PDFDictionary namesTreeDict)
        {
            HashSet<PDFDictionary> visited = new HashSet<PDFDictionary>();
            Stack<PDFDictionary> pending = new Stack<PDFDictionary>();
            pending.Push(namesTreeDict);
            while (pending.Count > 0)
            {
                PDFDictionary node = pending.Pop();
                if (node == null || !visited.Add(node))
                {
                    continue;
                }
                PDFArray names = node.GetArray("/Names", null);
                if (names != null)
                {
                    for (int start = 0; start < names.Length; start += 2)
                    {
                        string str = names.GetString(start);
                        PDFCosObject attChd = names.GetCosObject(start + 1);
                        // A value may be an indirect object or a direct dictionary. A direct
                        // dictionary is wrapped so that every stored value is a cos object.
                        if (attChd == null)
                        {
                            PDFDictionary attDict = names.GetDictionary(start + 1);
                            if (attDict != null)
                            {
                                attChd = new PDFCosObject(attDict);
                            }
                        }
                        // A key whose value is neither kind is dropped along with its value, which
                        // keeps the output strictly paired.
                        if (attChd != null)
                        {
                            attachmentArray.Add(new PDFString(str));
                            attachmentArray.Add(attChd);
                        }
                    }
                }
                PDFArray kids = node.GetArray("/Kids", null);
                if (kids != null)
                {
                    // Kids are pushed last to first, so the first kid is popped first and leaves
                    // come out in the tree's left-to-right order.
                    for (int i = kids.Length - 1; i >= 0; i--)
                    {
                        PDFDictionary kidsDict = kids.GetDictionary(i);
                        pending.Push(kidsDict);
                    }
                }
            }
        }

        /// <summary>
        /// Inserts a <see cref="PDFDocumentAttachment"/> object in the collection.
        /// </summary>
        /// <param name="index">Zero-based index at which the new item should be inserted.</param>
        /// <param name="newItem">The <see cref="PDFDocumentAttachment"/> object to insert.</param>
        protected override void InsertItem(int index, PDFDocumentAttachment newItem)
        {
            // An attachment already in the collection is not added again.
            if (IndexOf(newItem) == -1)
            {
                base.InsertItem(index, newItem);
                // The key is the current tick count followed by Count after the insert; for
                // example, ticks 5000 with a third item give 50003. The key goes in before the
                // value so the two land at 2*index and 2*index+1.
                m_documentAttachmentArray.Insert(index * 2, new PDFString(DateTime.Now.Ticks.ToString() + Count.ToString()));
                m_documentAttachmentArray.Insert(index * 2 + 1, newItem.AttachmentObject);
            }
        }

        /// <summary>
        /// Replaces the <see cref="PDFDocumentAttachment"/> object at a specified zero-based index.
        /// </summary>
        /// <param name="index">Zero-based index of the object to replace.</param>
        /// <param name="newItem">The <see cref="PDFDocumentAttachment"/> object that is to replace the object at the specified <paramref name="index"/> value.</param>
        protected override void SetItem(int index, PDFDocumentAttachment newItem)
        {
            PDFDocumentAttachment docAtt = Items[index];
            base.SetItem(index, newItem);
            // Only the value slot changes, so the item keeps its existing key.
            m_documentAttachmentArray[index * 2 + 1] = newItem.AttachmentObject;
        }

        /// <summary>
        /// Removes an <see cref="PDFDocumentAttachment"/> object at the specified zero-based index.
        /// </summary>
        /// <param name="index">Zero-based index of the attachment to remove.</param>
        protected override void RemoveItem(int index)
        {
            PDFDocumentAttachment docAtt = Items[index];
            base.RemoveItem(index);
            // The value is removed first. Removing position 2i first would shift the value down
            // into 2i, and the second call would then delete the next pair's key.
            m_documentAttachmentArray.RemoveAt(index * 2 + 1);
            m_documentAttachmentArray.RemoveAt(index * 2);
        }

        /// <summary>
        /// Removes all objects from the collection.
        /// </summary>
        protected override void ClearItems()
        {
            m_documentAttachmentArray.Clear();
            base.ClearItems();
        }
    }
}
