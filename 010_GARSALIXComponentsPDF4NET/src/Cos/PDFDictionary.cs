namespace GARSALIX.Components.PDF4NET.Cos
{
    using System.Collections;
    using System.Collections.Generic;
    using System.Globalization;
    using System.Text;
    using GARSALIX.Components.PDF4NET.Security;

    /// <summary>
    /// The internal class which represents PDF Dictionary Object.
    /// </summary>
    public class PDFDictionary : PDFObject
    {
        /// <summary>
        /// The modification flag of this dictionary.
        /// </summary>
        private bool isModified;

        /// <summary>
        /// The dictionary items.
        /// </summary>
        private CosByteKeyDictionary items;

        /// <summary>
        /// Creates a new empty dictionary.
        /// </summary>
        public PDFDictionary()
        {
            // Keys are stored as raw bytes, compared by DictionaryKeyComparer, and looked up by
            // string through the indexer.
            this.items = new CosByteKeyDictionary(new DictionaryKeyComparer());
            this.isModified = true;
        }

        /// <summary>
        /// Gets all sub items modification status.
        /// </summary>
        internal bool Modified
        {
            get
            {
                // Checks this level first, then nested dictionaries and arrays; COS objects in the
                // dictionary do not count, since they are indirect objects with their own flags.
                if (this.isModified)
                {
                    return this.isModified;
                }
                else
                {
                    foreach (KeyValuePair<byte[], PDFObject> item in this.items)
                    {
                        PDFDictionary subDict = item.Value as PDFDictionary;
                        if (subDict != null)
                        {
                            if (subDict.Modified)
                                return subDict.Modified;
                        }
                        else
                        {
                            PDFArray array = item.Value as PDFArray;
                            if (array != null && array.Modified)
                                return array.Modified;
                        }
                    }

                    return false;
                }
            }

            set
            {
                this.isModified = value;
            }
        }

        /// <summary>
        /// Gets the PDF dictionary item count in the PDF tree.
        /// </summary>
        public int Count { get { return this.items.Count; } }

        /// <summary>
        /// Gets all PDF dictionary keys.
        /// </summary>
        /// <value>The keys.</value>
        public string[] Keys
        {
            get
            {
                string[] keys = new string[this.Count];

                int index = 0;
                // Keys come back in the dictionary's own enumeration order, which Save also
                // follows.
                foreach (byte[] key in this.items.Keys)
                {
                    keys[index] = CommonMethods.ToRawString(key);
                    index++;
                }

                return keys;
            }
        }

        /// <summary>
        /// Gets or Sets the PDF dictionary item by key. Setting to null - removes the item.
        /// </summary>
        /// <param name="key">The key.</param>
        /// <returns></returns>
        public PDFObject this[string key]
        {
            get
            {
                return GetObject(key);
            }

            set
            {
                // Setting a null value removes the key, so an entry can never hold a null value.
                if (value != null)
                    SetObject(key, value);
                else
                    Remove(key);
            }
        }

        /// <summary>
        /// Converts the object to a COS format string.
        /// </summary>
        /// <returns>String</returns>
        public override string ToString()
        {
            StringBuilder sb = new StringBuilder();
            sb.Append("<<\n");
            foreach (KeyValuePair<byte[], PDFObject> item in this.items)
            {
                PDFCosObject cosObject = item.Value as PDFCosObject;
                if (cosObject != null)
                {
                    sb.AppendFormat(CultureInfo.InvariantCulture, "{0} {1} 0 R\n",
                                    CommonMethods.ToRawString(item.Key), cosObject.ObjectID);
                }
                else
                {
                    sb.AppendFormat(CultureInfo.InvariantCulture, "{0} {1}\n",
                                    CommonMethods.ToRawString(item.Key), item.Value.ToString());
                }
            }
            sb.Append(">>");
            return sb.ToString();
        }

        /// <summary>
        /// Sets the modified status for this object tree only.
        /// </summary>
        /// <param name="modified">The modified.</param>
        internal void SetModified(bool modified)
        {
            // Unlike the Modified setter, this also updates all nested dictionaries and arrays,
            // but not referenced COS objects.
            this.isModified = modified;
            foreach (KeyValuePair<byte[], PDFObject> item in this.items)
            {
                PDFDictionary subDict = item.Value as PDFDictionary;
                if (subDict != null)
                    subDict.SetModified(modified);
                else
                {
                    PDFArray array = item.Value as PDFArray;
                    if (array != null)
                        array.SetModified(modified);
                }
            }
        }

        /// <summary>
        /// Creates a copy of the element based on this element.
        /// </summary>
        /// <returns>Copy of the element.</returns>
        internal override PDFObject Duplicate()
        {
            PDFDictionary copy = new PDFDictionary();
            string[] keys = this.Keys;
            foreach (string key in keys)
            {
                // This relies on Copy of each value; COS objects are handled by their own Copy.
                copy.SetObject(key, this[key].Duplicate());
            }
            return copy;
        }

        /// <summary>
        /// Returns a copy of this object.
        /// </summary>
        /// <returns>Copy of this object.</returns>
        protected internal override PDFObject CloneObject(Hashtable cloningCache)
        {
            PDFDictionary cloned = new PDFDictionary();
            string[] keys = this.Keys;
            foreach (string key in keys)
            {
                PDFObject subObj = this.GetObject(key);
                // COS objects in the dictionary are cloned through the shared cache, so an
                // indirect object used in several places is cloned once.
                cloned.SetObject(key, subObj.CloneObject(cloningCache));
            }
            return cloned;
        }

        /// <summary>
        /// Returns a copy of the current dictionary.
        /// </summary>
        /// <param name="cloningCache">The shared cloning optimization cache.</param>
        /// <param name="noCloneKeys">The list of keys which should not be cloned.</param>
        /// <returns></returns>
        protected internal PDFDictionary CloneDictionary(Hashtable cloningCache, string[] noCloneKeys)
        {
            PDFDictionary cloned = new PDFDictionary();
            string[] keys = this.Keys;
            foreach (string key in keys)
            {
                PDFObject subObj = this.GetObject(key);
                // A key named in noCloneKeys keeps the original object by reference in the clone.
                if (System.Array.IndexOf(noCloneKeys, key) == -1)
                {
                    PDFDictionary subDict = subObj as PDFDictionary;
                    if (subDict != null)
                    {
                        cloned.SetObject(key, subDict.CloneDictionary(cloningCache, noCloneKeys));
                        continue;
                    }

                    PDFCosObject cosObject = subObj as PDFCosObject;
                    if (cosObject != null)
                    {
                        cloned.SetObject(key, cosObject.CloneCosObject(cloningCache, noCloneKeys));
                        continue;
                    }

                    cloned.SetObject(key, subObj.CloneObject(cloningCache));
                    continue;
                }
                else
                   cloned[key] = subObj;
            }

            return cloned;
        }

        /// <summary>
        /// Determines whether the current object is the same as <paramref name="objectToMatch"/>.
        /// </summary>
        /// <param name="objectToMatch">The object to match.</param>
        /// <returns></returns>
        protected internal override bool IsLogicalMatch(PDFObject objectToMatch)
        {
            PDFDictionary dictToMatch = objectToMatch as PDFDictionary;
            if (dictToMatch == null)
                return false;

            // Same count and every key found in the other dictionary means the two have the same
            // key set.
            if (dictToMatch.Count != this.Count)
                return false;

            string[] keys = Keys;
            foreach (string key in keys)
            {
                PDFObject subObj = dictToMatch.GetObject(key);
                if (subObj == null)
                    return false;

                PDFObject subObjInner = this.GetObject(key);
                if (!subObjInner.IsLogicalMatch(subObj))
                    return false;
            }

            return true;
        }

        /// <summary>
        /// Writes the object to the PDF file.
        /// </summary>
        internal override void Save(CosSaveSession context, PDFSecurityManager securityManager,
                                          long parentObjectID)
        {
            WriteValueToStream(context.DestinationStream, "<<\r\n");
            foreach (KeyValuePair<byte[], PDFObject> item in this.items)
            {
                PDFCosObject cosObject = item.Value as PDFCosObject;
                if (cosObject != null)
                {
                    // save the key in raw format
                    context.DestinationStream.Write(item.Key, 0, item.Key.Length);
                    // save the value as usual, use the natural order also with IncrementalUpdate
                    WriteValueToStream(context.DestinationStream,
                                       string.Format(CultureInfo.InvariantCulture, " {0} 0 R\n", cosObject.ObjectID));
                }
                else
                {
                    context.DestinationStream.Write(item.Key, 0, item.Key.Length);
                    // A space (byte 32) separates the key from the direct value.
                    context.DestinationStream.WriteByte(32);
                    // The parent object ID is passed on so nested strings and streams are
                    // encrypted with the owning object's number.
                    item.Value.Save(context, securityManager, parentObjectID);
                    WriteValueToStream(context.DestinationStream, "\n");
                }
            }
            WriteValueToStream(context.DestinationStream, ">>");
        }

        /// <summary>
        /// Validates non-null key.
        /// </summary>
        /// <param name="key">The key.</param>
        private void ValidateKey(string key)
        {
            if (key == null || key.Length == 0)
                throw new InvalidPDFValueException("Dictionary key cannot be null or empty.");

            // A bare "/" is rejected; a key needs at least one character after the slash.
            if (!key.StartsWith("/") || key.Length == 1)
                throw new InvalidPDFValueException("Dictionary key must start with /.");
        }

        /// <summary>
        /// Flushes the object resources.
        /// </summary>
        internal override void Release()
        {
            // release all objects owned by this collection because they are not being released anywhere else
            foreach (KeyValuePair<byte[], PDFObject> entry in this.items)
            {
                entry.Value.Release();
            }

            // Flush empties the dictionary, so it cannot be saved or read after this.
            this.items.Clear();
        }

        /// <summary>
        /// Returns decoded sring.
        /// </summary>
        /// <param name="key">The key.</param>
        /// <param name="defaultValue">The defaultValue.</param>
        /// <returns>Value</returns>
        internal byte[] GetBytes(string key, byte[] defaultValue)
        {
            PDFString oString = this.GetObject(key) as PDFString;
            if (oString != null)
                return oString.BinaryValue;

            return defaultValue;
        }

        /// <summary>
        /// Returns PDFObject if any or null
        /// </summary>
        internal PDFObject GetObject(string key)
        {
            // This relies on the indexer returning null for a missing key, which all the Get
            // methods depend on.
            return this.items[key];
        }

        /// <summary>
        /// Returns PDF Array if exists or null
        /// </summary>
        internal PDFArray GetArray(string key, PDFArray defaultValue)
        {
            PDFArray obj = this.GetObject(key) as PDFArray;
            if (obj != null)
                return obj;

            return defaultValue;
        }

        /// <summary>
        /// Returns PDF COS object if exists or null
        /// </summary>
        internal PDFCosObject GetCosObject(string key, PDFCosObject defaultValue)
        {
            PDFCosObject obj = this.GetObject(key) as PDFCosObject;
            if (obj != null)
                return obj;

            return defaultValue;
        }

        /// <summary>
        /// Gets the double property.
        /// </summary>
        /// <param name="key">The key.</param>
        /// <param name="defaultValue">The default value.</param>
        /// <returns>The value.</returns>
        internal double GetNumber(string key, double defaultValue)
        {
            PDFNumber oNumber = this.GetObject(key) as PDFNumber;
            if (oNumber != null)
                return oNumber.Value;

            return defaultValue;
        }

        /// <summary>
        /// Gets the int property.
        /// </summary>
        /// <param name="key">The key.</param>
        /// <param name="defaultValue">The default value.</param>
        /// <returns>The value.</returns>
        internal int GetInteger(string key, int defaultValue)
        {
            PDFNumber oNumber = this.GetObject(key) as PDFNumber;
            if (oNumber != null)
                return (int)oNumber.Value;

            return defaultValue;
        }

        /// <summary>
        /// Gets the string property.
        /// </summary>
        /// <param name="key">The key.</param>
        /// <param name="defaultValue">The default value.</param>
        /// <returns>The value.</returns>
        internal string GetString(string key, string defaultValue)
        {
            PDFObject oText = this.GetObject(key);
            // Any object type is turned into text with ToString, so a name or number also comes
            // back as a string.
            if (oText != null)
                return oText.ToString();

            return defaultValue;
        }

        /// <summary>
        /// Gets the boolean property.
        /// </summary>
        /// <param name="key">The key.</param>
        /// <param name="defaultValue">The default value.</param>
        /// <returns>The value.</returns>
        internal bool GetBoolean(string key, bool defaultValue)
        {
            PDFBoolean oBool = this.GetObject(key) as PDFBoolean;
            if (oBool != null)
                return oBool.Value;

            return defaultValue;
        }

        /// <summary>
        /// Returns a PDF Dictionary if exists or null
        /// </summary>
        internal PDFDictionary GetDictionary(string key, PDFDictionary defaultValue)
        {
            PDFDictionary obj = this.GetObject(key) as PDFDictionary;
            if (obj != null)
                return obj;
            // In case the dictionary is referenced by the COS object
            PDFCosObject cosObject = this.GetObject(key) as PDFCosObject;
            if (cosObject != null)
                return cosObject.Dictionary;
            return defaultValue;
        }

        /// <summary>
        /// Sets the PDF Object
        /// </summary>
        internal void SetObject(string key, PDFObject value)
        {
            this.ValidateKey(key); // validate

            this.items[key] = value;
            this.isModified = true;
        }

        /// <summary>
        /// Sets a double value for the specified key.
        /// </summary>
        /// <param name="key">The key.</param>
        /// <param name="value">The value.</param>
        internal void SetNumber(string key, double value)
        {
            this.ValidateKey(key); // validate

            // An existing number is updated in place, so other holders of that PDFNumber see the
            // new value; any other type under the key is replaced.
            PDFNumber obj = this.GetObject(key) as PDFNumber;
            if (obj == null)
            {
                obj = new PDFNumber();
                this.items[key] = obj;
            }
            obj.Value = value;

            this.isModified = true;
        }

        /// <summary>
        /// Sets an int value for the specified key.
        /// </summary>
        /// <param name="key">The key.</param>
        /// <param name="value">The value.</param>
        internal void SetInteger(string key, int value)
        {
            this.ValidateKey(key); // validate

            PDFNumber obj = this.GetObject(key) as PDFNumber;
            if (obj == null)
            {
                obj = new PDFNumber();
                this.items[key] = obj;
            }
            obj.Value = value;

            this.isModified = true;
        }

        /// <summary>
        /// Sets a name value for the specified key.
        /// </summary>
        /// <param name="key">The key.</param>
        /// <param name="value">The value.</param>
        internal void SetName(string key, string value)
        {
            this.ValidateKey(key); // validate

            PDFName obj = this.GetObject(key) as PDFName;
            if (obj == null)
            {
                obj = new PDFName();
                this.items[key] = obj;
            }
            obj.Value = value;

            this.isModified = true;
        }

        /// <summary>
        /// Sets a DateTime value for the specified key.
        /// </summary>
        /// <param name="key">The key.</param>
        /// <param name="value">The value.</param>
        internal void SetDate(string key, System.DateTime value)
        {
            this.SetString(key, CommonMethods.ToPdfDateString(value));
            this.isModified = true;
        }

        /// <summary>
        /// Sets a string value for the specified key.
        /// </summary>
        /// <param name="key">The key.</param>
        /// <param name="value">The value.</param>
        internal void SetString(string key, string value)
        {
            this.ValidateKey(key); // validate

            if (value == null)
                throw new InvalidPDFValueException("value cannot be null.");

            PDFString obj = this.GetObject(key) as PDFString;
            if (obj == null)
            {
                obj = new PDFString();
                this.items[key] = obj;
            }
            obj.Value = value;
            // Clearing the binary value makes the text value the one that counts.
            obj.BinaryValue = null;

            this.isModified = true;
        }

        /// <summary>
        /// Sets a binary string value for the specified key.
        /// </summary>
        /// <param name="key">The key.</param>
        /// <param name="value">The value.</param>
        internal void SetBytes(string key, byte[] value)
        {
            this.ValidateKey(key); // validate

            if (value == null)
                throw new InvalidPDFValueException("value cannot be null.");

            PDFString obj = this.GetObject(key) as PDFString;
            if (obj == null)
            {
                obj = new PDFString();
                this.items[key] = obj;
            }
            obj.BinaryValue = value;

            this.isModified = true;
        }

        /// <summary>
        /// Sets a file specification object.
        /// </summary>
        /// <param name="key">The key.</param>
        /// <param name="url">The file path.</param>
        internal void SetFileSpecification(string key, string url)
        {
            this.ValidateKey(key); // validate

            PDFFileSpecification obj = this.GetObject(key) as PDFFileSpecification;
            if (obj == null)
            {
                obj = new PDFFileSpecification();
                this.items[key] = obj;
            }
            obj.Value = url;

            this.isModified = true;
        }

        /// <summary>
        /// Sets a boolean value for the specified key.
        /// </summary>
        /// <param name="key">The key.</param>
        /// <param name="value">The value.</param>
        internal void SetBoolean(string key, bool value)
        {
            this.ValidateKey(key); // validate

            PDFBoolean obj = this.GetObject(key) as PDFBoolean;
            if (obj == null)
            {
                obj = new PDFBoolean();
                this.items[key] = obj;
            }
            obj.Value = value;

            this.isModified = true;
        }

        /// <summary>
        /// Sets an array value for the specified key.
        /// </summary>
        /// <param name="key">The key.</param>
        /// <param name="value">The value.</param>
        internal void SetArray(string key, PDFArray value)
        {
            this.ValidateKey(key); // validate

            if (value == null)
                throw new InvalidPDFValueException("value cannot be null.");

            // Do not delete any objects. 
            this.items[key] = value;

            this.isModified = true;
        }

        /// <summary>
        /// Sets a dictionary value for the specified key.
        /// </summary>
        /// <param name="key">The key.</param>
        /// <param name="value">The value.</param>
        internal void SetDictionary(string key, PDFDictionary value)
        {
            this.ValidateKey(key); // validate

            if (value == null)
                throw new InvalidPDFValueException("value cannot be null.");

            // Do not delete any objects. 
            this.items[key] = value;

            this.isModified = true;
        }

        /// <summary>
        /// Sets a COS object value for the specified key.
        /// </summary>
        /// <param name="key">The key.</param>
        /// <param name="value">The value.</param>
        internal void SetCosObject(string key, PDFCosObject value)
        {
            this.ValidateKey(key); // validate

            if (value == null)
                throw new InvalidPDFValueException("value cannot be null.");

            // Do not delete any objects. 
            this.items[key] = value;

            this.isModified = true;
        }

        /// <summary>
        /// Deletes the value from dictionary according to the specified key.
        /// </summary>
        /// <param name="key">The key.</param>
        internal void Remove(string key)
        {
            this.ValidateKey(key); // validate

            byte[] keyBuffer = CommonMethods.ToRawBytes(key);

            // The modified flag is set only if a key was really removed; removing a missing key
            // leaves it unchanged.
            if (this.items.ContainsKey(keyBuffer))
            {
                this.items.Remove(keyBuffer);
                this.isModified = true;
            }
        }

        /// <summary>
        /// Removes all elements.
        /// </summary>
        /// <summary>
        /// Gives a copy of the dictionary in which the nested dictionaries are copies too.
        /// </summary>
        internal PDFDictionary AsFlatDictionary()
        {
            return (PDFDictionary)this.Duplicate();
        }

        internal void Clear()
        {
            // Unlike Remove, this does not set the modified flag.
            this.items.Clear();
        }
    }
}
