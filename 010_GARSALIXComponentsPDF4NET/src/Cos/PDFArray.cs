using System;
using System.Collections;
using System.Collections.ObjectModel;
using System.Globalization;
using System.Text;
using System.Collections.Generic;

namespace GARSALIX.Components.PDF4NET.Cos
{
    /// <summary>
    /// Represents a PDF Array type and contains <see cref="T:GARSALIX.Components.PDF4NET.Cos.PDFObject"/> items.
    /// <para>Specifici detail about this object could be found at: <see href="http://wwwimages.adobe.com/www.adobe.com/content/dam/Adobe/en/devnet/pdf/pdfs/PDF32000_2008.pdf"/> -> Section: 7.3.6</para> 
    /// </summary>
    public class PDFArray : PDFObject
    {
        /// <summary>
        /// Covers only changes made to this array itself; the Modified getter also checks nested
        /// dictionaries and arrays.
        /// </summary>
        private bool modified;
        private PDFObjectCollection items;

        /// <summary>
        /// Initializes a new instance of the <see cref="T:GARSALIX.Components.PDF4NET.Cos.PDFArray"/> class.
        /// </summary>
        public PDFArray() : this(new PDFObjectCollection())
        {
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="T:GARSALIX.Components.PDF4NET.Cos.PDFArray"/> class using the <paramref name="items"/> PDF objects array.
        /// </summary>
        /// <param name="items">The items used to initialize the array instance.</param>
        internal PDFArray(PDFObjectCollection items)
        {
            if (items == null)
            {
                throw new InvalidPDFValueException("Items cannot be null");
            }

            // The collection is kept by reference, so later changes made to it through the caller
            // show up in this array.
            this.items = items;
            // Every new array starts out modified.
            this.modified = true;
        }

        /// <summary>
        /// Initializes a new instance using the array of double items.
        /// </summary>
        /// <param name="items">The PDF object items.</param>
        internal PDFArray(double[] items) : this()
        {
            if (items == null) { throw new InvalidPDFValueException("Items cannot be null"); }
            for (int i = 0; i < items.Length; i++)
            {
                // Each value becomes its own PDFNumber, in the order given.
                this.items.Add(new PDFNumber(items[i]));
            }
        }

        /// <summary>
        /// Initializes a new instance using the array of integer items.
        /// </summary>
        /// <param name="items">The array of items.</param>
        internal PDFArray(int[] items) : this()
        {
            if (items == null) { throw new InvalidPDFValueException("Items cannot be null"); }
            for (int i = 0; i < items.Length; i++)
            {
                this.items.Add(new PDFNumber(items[i]));
            }
        }

        /// <summary>
        /// Gets or sets the modified flag.
        /// </summary>
        /// <value>The modified state.</value>
        internal bool Modified
        {
            get
            {
                // The own flag is checked first. Otherwise the first nested dictionary or array
                // that reports modified makes the result true, at any depth. Other item types,
                // PDFCosObject items included, are not looked into.
                if (modified) { return modified; }

                for (int i = 0; i < this.items.Count; i++)
                {
                    PDFDictionary dict = this.items[i] as PDFDictionary;
                    if (dict != null)
                    {
                        if (dict.Modified) { return dict.Modified; }
                    }
                    else
                    {
                        PDFArray array = this.items[i] as PDFArray;
                        if (array != null)
                        {
                            if (array.Modified) { return array.Modified;  }
                        }
                    }
                }

                return false;
            }
            set
            {
                // Sets only this array's flag; nested items keep theirs, unlike with SetModified.
                this.modified = value;
            }
        }

        /// <summary>
        /// Sets the flag on this array and, recursively, on every nested dictionary and array.
        /// </summary>
        internal void SetModified(bool value)
        {
            modified = value;
            for (int i = 0; i < items.Count; i++)
            {
                PDFDictionary dict = items[i] as PDFDictionary;
                if (dict != null)
                {
                    dict.SetModified(value);
                }
                else
                {
                    PDFArray array = items[i] as PDFArray;
                    if (array != null)
                    {
                        array.SetModified(value);
                    }
                }
            }
        }

        #region list functionalities

        /// <summary>
        /// Gets the length of this array.
        /// </summary>
        /// <value>The length.</value>
        public int Length
        {
            get
            {
                return this.items.Count;
            }
        }

        /// <summary>
        /// Gets the item stored at the specified index of the <see cref="T:GARSALIX.Components.PDF4NET.Cos.PDFArray"/> collection.
        /// </summary>
        public PDFObject this[int index]
        {
            get
            {
                if (index < 0 || index >= this.items.Count)
                {
                    throw new ArgumentOutOfRangeException("index");
                }
                return this.items[index];
            }
            set
            {
                if (index < 0 || index >= this.items.Count)
                {
                    throw new ArgumentOutOfRangeException("index");
                }

                this.items[index] = value;
                // This setter, like Add, Insert, Remove, RemoveAt and Clear, marks the array
                // modified.
                modified = true;
            }
        }

        /// <summary>
        /// Adds the specified item to the end of the <see cref="T:GARSALIX.Components.PDF4NET.Cos.PDFArray"/> collection.
        /// </summary>
        /// <param name="item">The item to add.</param>
        public void Add(PDFObject item)
        {
            if (item == null) { throw new ArgumentNullException("item", "item cannot be null."); }
            this.items.Add(item);
            modified = true;
        }

        /// <summary>
        /// Inserts an item to the <see cref="T:GARSALIX.Components.PDF4NET.Cos.PDFArray"/> collection at the specified index.
        /// </summary>
        /// <param name="index">The zero-based index at which item should be inserted.</param>
        /// <param name="item">The object to insert into the List&lt;T&gt;.</param>
        public void Insert(int index, PDFObject item)
        {
            if (item == null) { throw new ArgumentNullException("item", "item cannot be null."); }
            // Collection<T> throws ArgumentOutOfRangeException for an index outside 0..Length; an
            // index equal to Length appends.
            this.items.Insert(index, item);
            modified = true;
        }

        /// <summary>
        /// Removes all the items from the <see cref="T:GARSALIX.Components.PDF4NET.Cos.PDFArray" /> collection instance.
        /// </summary>
        public void Clear()
        {
            this.items.Clear();
            modified = true;
        }

        /// <summary>
        /// Removes an item at a specified index.
        /// </summary>
        /// <param name="index">The index of the element that needs to be removed.</param>
        public void RemoveAt(int index)
        {
            if (index < 0 || index >= this.items.Count)
            {
                throw new ArgumentOutOfRangeException("index");
            }

            this.items.RemoveAt(index);
            modified = true;
        }

        /// <summary>
        /// Removes the specified item from the <see cref="T:GARSALIX.Components.PDF4NET.Cos.PDFArray"/> collection.
        /// </summary>
        /// <param name="obj">The object to remove from the List&lt;T&gt;.</param>
        public void Remove(PDFObject obj)
        {
            // An item that is not in the array is ignored without error; matching uses the items'
            // Equals.
            if (this.items.Remove(obj)) { modified = true; }
        }

        /// <summary>
        /// Searches for the specified object and returns the <b>zero-based</b> index of the first occurrence within the entire <see cref="T:GARSALIX.Components.PDF4NET.Cos.PDFArray"/> object.
        /// </summary>
        /// <param name="obj">The object to locate in the List&lt;T&gt;.</param>
        public int IndexOf(PDFObject obj)
        {
            // Returns -1 when the item is not present.
            return this.items.IndexOf(obj);
        }

        #endregion

        /// <summary>
        /// Gets the PDF object at the specified index.
        /// </summary>
        /// <param name="index">The requested position.</param>
        /// <returns>A PDF item.</returns>
        internal PDFObject GetItem(int index)
        {
            if (index < 0 || index >= this.items.Count)
            {
                throw new ArgumentOutOfRangeException("index");
            }
            return this.items[index];
        }

        /// <summary>
        /// Gets the array at the specified position.
        /// </summary>
        /// <param name="index">The requested position.</param>
        /// <returns>A PDF array</returns>
        internal PDFArray GetArray(int index)
        {
            // Returns null for an item of another type; an index out of range still throws.
            PDFArray array = this.GetItem(index) as PDFArray;
            return array;
        }

        /// <summary>
        /// Gets the <see cref="T:GARSALIX.Components.PDF4NET.Cos.PDFCosObject"/> object at the specified position
        /// </summary>
        /// <param name="index">The specified index position.</param>
        /// <returns>A PDF Cos Object</returns>
        internal PDFCosObject GetCosObject(int index)
        {
            PDFCosObject cos = this.GetItem(index) as PDFCosObject;
            return cos;
        }

        /// <summary>
        /// Gets a double value at the specified position.
        /// </summary>
        /// <param name="index">The specified position index.</param>
        /// <returns>A double value</returns>
        internal double GetDouble(int index)
        {
            PDFNumber number = this.GetItem(index) as PDFNumber;
            if (number != null) { return number.Value; }

            // Any other item type, a null item included, ends here.
            throw new IncompatiblePDFObjectException("Cannot convert array item to double.");
        }

        /// <summary>
        /// Gets an integer value at the specified position.
        /// </summary>
        /// <param name="index">The specified position index.</param>
        /// <returns>An integer value</returns>
        internal int GetInt(int index)
        {
            PDFNumber number = this.GetItem(index) as PDFNumber;
            // The cast drops the fraction toward zero, so 2.9 gives 2 and -2.9 gives -2.
            if (number != null) { return (int)number.Value; }

            throw new IncompatiblePDFObjectException("Cannot convert array item to integer.");
        }

        /// <summary>
        /// Gets a string at the specified position.
        /// </summary>
        /// <param name="index">The specified position index.</param>
        /// <returns>A string</returns>
        internal string GetString(int index)
        {
            PDFObject str = this.GetItem(index);
            // Any item type is accepted and its own text returned, so a nested array comes back as
            // its bracketed text.
            if (str != null) { return str.ToString(); }

            // Reached only when the stored item itself is null.
            return null;
        }

        /// <summary>
        /// Gets a boolean value at the specified position.
        /// </summary>
        /// <param name="index">The specified position index.</param>
        /// <returns>A boolean value</returns>
        internal bool GetBoolean(int index)
        {
            PDFBoolean boolVal = this.GetItem(index) as PDFBoolean;
            if (boolVal != null) { return boolVal.Value; }

            throw new IncompatiblePDFObjectException("Cannot convert array item to boolean.");
        }

        /// <summary>
        /// Gets the <see cref="T:GARSALIX.Components.PDF4NET.Cos.PDFDictionary"/> value at the specified position.
        /// </summary>
        /// <param name="index">The specified position index.</param>
        /// <returns>A PDF PDF dictionary</returns>
        internal PDFDictionary GetDictionary(int index)
        {
            PDFDictionary dict = this.GetItem(index) as PDFDictionary;
            if (dict != null) { return dict; }

            // A PDFCosObject item yields its Dictionary; any other type gives null.
            PDFCosObject val = this.GetItem(index) as PDFCosObject;
            if (val != null) { return val.Dictionary; }

            return null;
        }

        /// <summary>
        /// Converts this object to an array of ints
        /// </summary>
        /// <returns>An array of the object items</returns>
        internal int[] ToIntArray()
        {
            int[] ret = new int[this.items.Count];
            for (int i = 0; i < ret.Length; i++)
            {
                // Every item must be a PDFNumber. Any other item leaves number null, and the next
                // line throws NullReferenceException. An empty array gives an empty result.
                PDFNumber number = this.items[i] as PDFNumber;
                ret[i] = (int)number.Value;
            }
            return ret;
        }

        /// <summary>
        /// Converts this object to an array of doubles
        /// </summary>
        /// <returns>An array of the object items</returns>
        internal double[] ToDoubleArray()
        {
            double[] ret = new double[this.items.Count];
            for (int i = 0; i < ret.Length; i++)
            {
                // The same rule applies as in ToIntArray: a non-number item throws
                // NullReferenceException.
                PDFNumber number = this.items[i] as PDFNumber;
                ret[i] = number.Value;
            }
            return ret;
        }

        /// <summary>
        /// Saves the object to the stream.
        /// </summary>
        /// <param name="saveContext">The save context which points to the destionation file stream.</param>
        internal override void Save(CosSaveSession saveContext, GARSALIX.Components.PDF4NET.Security.PDFSecurityManager secManager, long objNo)
        {
            this.WriteValueToStream(saveContext.DestinationStream, "[");
            for (int i = 0; i < this.items.Count; i++)
            {
                // PDFCosObject items are written as references with generation 0, and other items
                // inline, each followed by a space. An array holding true and object 5 is written
                // as "[true 5 0 R ]".
                PDFCosObject obj = this.items[i] as PDFCosObject;
                if (obj != null)
                {
                    this.WriteValueToStream(saveContext.DestinationStream, string.Format(CultureInfo.InvariantCulture, "{0} 0 R ", obj.ObjectID));
                }
                else
                {
                    // Nested items are saved with the same security manager and object number as
                    // this array.
                    this.items[i].Save(saveContext, secManager, objNo);
                    this.WriteValueToStream(saveContext.DestinationStream, " ");
                }
            }
            this.WriteValueToStream(saveContext.DestinationStream, "]");
        }

        /// <summary>
        /// Items are released first and then removed, leaving the array empty but still usable.
        /// </summary>
        internal override void Release()
        {
            for (int i = 0; i < this.items.Count; i++)
            {
                this.items[i].Release();
            }

            this.items.Clear();
        }

        /// <summary>
        /// Creates a copy of the existing <see cref="T:GARSALIX.Components.PDF4NET.Cos.PDFArray"/> object. Call this method only is you want to really duplicate the original documents.
        /// </summary>
        /// <returns>A duplicate <see cref="T:GARSALIX.Components.PDF4NET.Cos.PDFArray"/> object.</returns>
        internal override PDFObject Duplicate()
        {
            // Each item is copied through its own Duplicate, so nesting is copied to any depth.
            // Items whose type keeps the base version are shared with the original.
            PDFArray clone = new PDFArray();
            for (int i = 0; i < this.items.Count; i++)
            {
                clone.Add(this.items[i].Duplicate());
            }
            return clone;
        }

        /// <summary>
        /// Creates a copy of the existing <see cref="T:GARSALIX.Components.PDF4NET.Cos.PDFArray"/> object.
        /// </summary>
        /// <param name="cloningCache">The <see cref="T:GARSALIX.Components.PDF4NET.PDFCloningCache"/> object used to store references to cloned objects.</param>
        /// <returns>A duplicate <see cref="T:GARSALIX.Components.PDF4NET.Cos.PDFArray"/>object.</returns>
        protected internal override PDFObject CloneObject(Hashtable cloningCache)
        {
            // The same cache is handed to every item, and the array itself is not recorded in it.
            // An item whose type lacks an override makes this throw NotImplementedException.
            PDFArray clone = new PDFArray();
            for (int i = 0; i < this.items.Count; i++)
            {
                PDFObject clonedItem = this.GetItem(i).CloneObject(cloningCache);
                clone.Add(clonedItem);
            }
            return clone;
        }

        /// <summary>
        /// Returns a boolean value indicating if the current is logically equal to another logical object.
        /// </summary>
        /// <param name="objectToMatch">The object to match to.</param>
        /// <returns>True if the current instance if logically equal to another object, otherwise false.</returns>
        protected internal override bool IsLogicalMatch(PDFObject objectToMatch)
        {
            PDFArray arrayToMatch = objectToMatch as PDFArray;
            if (arrayToMatch == null) { return false; }

            // Arrays match only when they have the same length and pairwise matching items in the
            // same order; two empty arrays match.
            if (arrayToMatch.Length != this.Length) { return false; }
            for (int i = 0; i < Length; i++)
            {
                PDFObject itemToMatch = arrayToMatch.GetItem(i);
                PDFObject thisItem = this.GetItem(i);
                if (!thisItem.IsLogicalMatch(itemToMatch)) { return false; }
            }

            return true;
        }

        /// <summary>
        /// Returns a string representation of the array in the specification's format.
        /// </summary>
        /// <returns>The string obtained.</returns>
        public override string ToString()
        {
            // Same layout as Save, including the space before the closing bracket; an empty array
            // gives "[]".
            StringBuilder builder = new StringBuilder();
            builder.Append("[");
            for (int i = 0; i < this.items.Count; i++)
            {
                PDFCosObject obj = this.items[i] as PDFCosObject;
                if (obj != null)
                {
                    builder.AppendFormat(CultureInfo.InvariantCulture, "{0} 0 R ", obj.ObjectID);
                }
                else
                {
                    builder.AppendFormat(CultureInfo.InvariantCulture, "{0} ", this.items[i].ToString());
                }
            }
            builder.Append("]");

            return builder.ToString();
        }
    }

    /// <summary>
    /// The ordered item list behind PDFArray; duplicates are allowed and insertion order is kept.
    /// </summary>
    internal class PDFObjectCollection : Collection<PDFObject>
    {
        public PDFObjectCollection()
        {
        }

        protected virtual void InsertNonNullItem(int index, PDFObject item)
        {
            if (item == null) { throw new ArgumentNullException("item", "item cannot be null."); }
            this.InsertItem(index, item);
        }

        protected virtual void SetNonNullItem(int index, PDFObject item)
        {
            if (item == null) { throw new ArgumentNullException("item", "item cannot be null."); }
            this.SetItem(index, item);
        }

        protected override void RemoveItem(int index)
        {
            base.RemoveItem(index);
        }

        protected override void ClearItems()
        {
            base.ClearItems();
        }
    }
}
