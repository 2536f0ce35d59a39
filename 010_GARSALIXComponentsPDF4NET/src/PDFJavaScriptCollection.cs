using System;
using System.Collections.Generic;
using GARSALIX.Components.PDF4NET.Cos;
using GARSALIX.Components.PDF4NET.Codec;

namespace GARSALIX.Components.PDF4NET
{
    /// <summary>
    /// Represents a JavaScript actions collection of a PDF document.
    /// </summary>
    public class PDFJavaScriptCollection : PDFCollection<PDFJavaScript, PDFDocument>
    {
        /// <summary>
        /// Same name/value layout as the attachment array: item i's action sits at slot 2*i+1.
        /// </summary>
        private PDFArray m_jsArray = null;

        /// <summary>
        /// The base gets a null parent; the catalog is read once, so a /JavaScript tree added later
        /// is not seen.
        /// </summary>
        internal PDFJavaScriptCollection(PDFCosObject catalogObject)
            : base(null)
        {
            PDFDictionary namesDictionary = catalogObject.Dictionary.GetDictionary("/Names", null);
            if (namesDictionary != null)
            {
                PDFDictionary jsDict = namesDictionary.GetDictionary("/JavaScript", null);
                if (jsDict != null)
                {
                    m_jsArray = GetJSArray(jsDict);
                }
            }
            if (m_jsArray == null)
            {
                m_jsArray = new PDFArray();
            }
            for (int start = 0; start < m_jsArray.Length; start += 2)
            {
                PDFCosObject jsObject = m_jsArray.GetCosObject(start + 1);
                PDFJavaScript javaScript = new PDFJavaScript(jsObject);
                // The loaded action keeps its other entries and takes the wrapper's /JS, so edits
                // to Script reach the document.
                jsObject.Dictionary.SetObject("/JS", javaScript.JavaScriptObject.Dictionary.GetObject("/JS"));
                // Base insert is used so loaded entries do not get a second generated name.
                base.InsertItem(start / 2, javaScript);
            }
        }

        internal PDFArray JavaScriptArray
        {
            get
            {
                return m_jsArray;
            }
        }

        private PDFArray GetJSArray(PDFDictionary namesTreeDict)
        {
            PDFArray jsArray = new PDFArray();
            FillArray(jsArray, namesTreeDict);
            return jsArray;
        }

        /// <summary>
        /// Flattens the /JavaScript name tree depth-first in /Kids order; the visited set stops
        /// repeated or cyclic nodes.
        /// </summary>
        private void FillArray(PDFArray jsArray, PDFDictionary namesTreeDict)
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
                    // An odd trailing entry with no value is ignored because of the integer
                    // division.
                    int count = names.Length / 2;
                    for (int i = 0; i < count; i++)
                    {
                        string name = names.GetString(2 * i);
                        PDFCosObject jsObject = names.GetCosObject(2 * i + 1);
                        // A value stored as a direct dictionary is wrapped into a cos object.
                        if (jsObject == null)
                        {
                            PDFDictionary jsDict = names.GetDictionary(2 * i + 1);
                            if (jsDict != null)
                            {
                                jsObject = new PDFCosObject(jsDict);
                            }
                        }
                        if (jsObject != null)
                        {
                            jsArray.Add(new PDFString(name));
                            jsArray.Add(jsObject);
                        }
                    }
                }
                PDFArray kids = node.GetArray("/Kids", null);
                if (kids != null)
                {
                    // Reverse pushing keeps the kids in their original order when they are popped.
                    for (int i = kids.Length - 1; i >= 0; i--)
                    {
                        PDFDictionary kidsDict = kids.GetDictionary(i);
                        pending.Push(kidsDict);
                    }
                }
            }
        }

        /// <summary>
        /// Inserts a PDFJavaScript object in the collection.
        /// </summary>
        /// <param name="index">Zero-based index at which the new item should be inserted.</param>
        /// <param name="newItem">The <see cref="PDFJavaScript"/> object to insert.</param>
        protected override void InsertItem(int index, PDFJavaScript newItem)
        {
            // An item already in the collection is ignored.
            if (IndexOf(newItem) == -1)
            {
                base.InsertItem(index, newItem);
                // The name is ticks plus count, e.g. ticks 638000000000000000 with 3 items gives
                // "6380000000000000003".
                m_jsArray.Insert(index * 2, new PDFString(DateTime.Now.Ticks.ToString() + Count.ToString()));
                m_jsArray.Insert(index * 2 + 1, newItem.JavaScriptObject);
            }
        }

        /// <summary>
        /// Replaces the PDFJavaScript object at a specified zero-based index.
        /// </summary>
        /// <param name="index">Zero-based index of the object to replace.</param>
        /// <param name="newItem">The <see cref="PDFJavaScript"/> object that is to replace the object at the specified <paramref name="index"/> value.</param>
        protected override void SetItem(int index, PDFJavaScript newItem)
        {
            PDFJavaScript js = Items[index];
            base.SetItem(index, newItem);
            // The existing name is kept; only the action object is replaced.
            m_jsArray[index * 2 + 1] = newItem.JavaScriptObject;
        }

        /// <summary>
        /// Removes a PDFJavaScript object at the specified zero-based index.
        /// </summary>
        /// <param name="index">Zero-based index of the object to remove.</param>
        protected override void RemoveItem(int index)
        {
            PDFJavaScript js = Items[index];
            base.RemoveItem(index);
            // The value is removed first so index*2 still points at the name.
            m_jsArray.RemoveAt(index * 2 + 1);
            m_jsArray.RemoveAt(index * 2);
        }

        /// <summary>
        /// Removes all objects from the collection.
        /// </summary>
        protected override void ClearItems()
        {
            // The whole array is emptied at once instead of removing pairs through RemoveItem.
            m_jsArray.Clear();
            base.ClearItems();
        }

        /// <summary>
        /// Adds a new JavaScript object at the end of the collection, using the specified JavaScript string.
        /// </summary>
        /// <param name="javaScript">The JavaScript string.</param>
        public void Add(string javaScript)
        {
            PDFJavaScript js = new PDFJavaScript();
            // A null script throws ArgumentNullException before anything is added.
            js.Script = javaScript;
            this.Add(js);
        }
    }
}
