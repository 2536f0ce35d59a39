namespace GARSALIX.Components.PDF4NET.Cos
{
    using System;
    using System.Collections;
    using System.Globalization;
    using System.IO;
    using GARSALIX.Components.PDF4NET.Security;

    /// <summary>
    /// Internal class which represents COS related objects.
    /// </summary>
    public class PDFCosObject : PDFObject
    {
        /// <summary>
        /// Byte position where this object's "obj" header was written; stays 0 until Save writes
        /// the object, and SaveXref records whatever value it holds.
        /// </summary>
        private long objectOffset;
        private bool isFlushed;
        /// <summary>
        /// Holds the ID of the last save session that numbered this object, so each session numbers
        /// it at most once.
        /// </summary>
        private int saveSessionID;
        private bool isModified;
        private PDFDictionary dictionary;
        private long sequenceNumber;
        private long sourceObjectID;
        private long cosObjectID;
        private MemoryStream streamData;

        /// <summary>
        /// Creates a new instance of the <see cref="PDFCosObject"/> class.
        /// </summary>
        public PDFCosObject() : this(new PDFDictionary())
        {
        }

        /// <summary>
        /// Creates a new instance of the <see cref="PDFCosObject"/> class.
        /// </summary>
        /// <param name="dictionary">The dictionary.</param>
        public PDFCosObject(PDFDictionary dictionary)
        {
            // The dictionary is kept by reference, not copied; changes made through the caller's
            // reference show up in this object.
            this.dictionary = dictionary;
            // A new object counts as modified, so it gets a fresh ID and is written even during an
            // incremental update.
            this.isModified = true;
            // Zero means the object has no source ID, so it is numbered and written under its own
            // cosObjectID.
            this.sourceObjectID = 0;
        }

        /// <summary>
        /// Gets the object offset.
        /// </summary>
        /// <value>The object offset.</value>
        internal long ObjectOffset
        {
            get { return this.objectOffset; }
        }

        /// <summary>
        /// The SaveSessionID
        /// </summary>
        internal int SaveSessionID
        {
            get { return this.saveSessionID; }
            set { this.saveSessionID = value; }
        }

        /// <summary>
        /// Gets/Sets modification status.
        /// </summary>
        internal bool Modified
        {
            get
            {
                // The dictionary's flag also covers its nested dictionaries and arrays, so an edit
                // deep inside marks this object modified.
                return this.isModified || this.dictionary.Modified;
            }
            set
            {
                this.isModified = value;
                // Clearing the flag here only resets the dictionary's own flag, not those of its
                // nested dictionaries and arrays; SetModified on the dictionary resets the whole
                // tree.
                this.dictionary.Modified = value;
            }
        }

        /// <summary>
        /// Gets/Sets the object dictionary.
        /// </summary>
        public PDFDictionary Dictionary
        {
            get
            {
                return this.dictionary;
            }
            internal set
            {
                this.dictionary = value;
            }
        }

        /// <summary>
        /// Gets/Sets the sequence number of the object.
        /// </summary>
        internal long SequenceNumber
        {
            get
            {
                return this.sequenceNumber;
            }
            set
            {
                this.sequenceNumber = value;
            }
        }

        /// <summary>
        /// Gets/Sets the source object OID.
        /// </summary>
        internal long SourceObjectID
        {
            get
            {
                return this.sourceObjectID;
            }
            set
            {
                this.sourceObjectID = value;
            }
        }

        /// <summary>
        /// Gets the cos object ID.
        /// </summary>
        /// <value>The object ID.</value>
        public long ObjectID
        {
            get { return this.cosObjectID; }
            internal set { this.cosObjectID = value; }
        }

        /// <summary>
        /// The InternalStream
        /// </summary>
        internal MemoryStream InternalStream
        {
            get { return this.streamData; }
            set { this.streamData = value; }
        }

        /// <summary>
        /// Gets or sets the PDF stream.
        /// </summary>
        /// <value>The stream.</value>
        public byte[] Stream
        {
            get
            {
                if (this.streamData == null)
                    return null;

                // Returns a new array each time, so changing the result does not change the stored
                // stream.
                return this.streamData.ToArray();
            }

            set
            {
                if (value != null)
                {
                    // A new MemoryStream holds the data, so later changes to the caller's array do
                    // not affect it.
                    this.streamData = new MemoryStream();
                    this.streamData.Write(value, 0, value.Length);
                }
                else
                {
                    this.streamData = null;
                }
            }
        }

        /// <summary>
        /// Gets the decoded stream.
        /// </summary>
        /// <returns>decoded</returns>
        public byte[] DecodedStream
        {
            get
            {
                // With no /Filter the empty string is passed, and the stream is decoded with that
                // filter.
                string filter = this.dictionary.GetString("/Filter", "");
                return PDFHelper.DecodeFilters(this.Stream, filter);
            }
        }

        /// <summary>
        /// Converts the object to a COS format string.
        /// </summary>
        /// <returns>String</returns>
        public override string ToString()
        {
            // The stream bytes are replaced by a placeholder, so this text is meant for display
            // only and not for output.
            string stream = this.Stream != null ? "stream\r\n<stream data here>\r\nendstream\r\n" : "";

            return string.Format(CultureInfo.InvariantCulture, "{0} {1} obj\r\n{2}\r\n{3}endobj", this.cosObjectID,
                                 this.sequenceNumber, this.dictionary, stream);
        }

        /// <summary>
        /// Assigns the object ID of the PDF object.
        /// </summary>
        /// <param name="context">The save context.</param>
        /// <param name="objectID">The object ID.</param>
        /// <param name="recursive">Is the method running in recursion?</param>
        /// <returns>The next sequential number for processing next object.</returns>
        internal long AssignObjectID(CosSaveSession context, long objectID, bool recursive)
        {
            // With recursive false nothing is numbered and the same ID is returned, so nested
            // objects reached through the private walkers keep their IDs.
            if (!recursive)
                return objectID;

            // An object met again in the same session keeps its first ID, but its dictionary is
            // still walked.
            bool processed = this.saveSessionID == context.SessionID;
            this.saveSessionID = context.SessionID;

            if (!processed)
            {
                this.cosObjectID = objectID;
                objectID++;
            }

            // /Parent is taken out while walking so the walk does not climb back up to the parent,
            // which would loop; it is put back after.
            PDFCosObject parent = this.Dictionary.GetCosObject("/Parent", null);
            this.Dictionary.Remove("/Parent");

            // AssignDictionaryObjectIDs calls the two-argument overload on children, so children
            // are numbered even though this entry point uses the recursive flag.
            objectID = this.AssignDictionaryObjectIDs(this.dictionary, context, objectID);

            // Putting /Parent back marks the dictionary modified; unlike the other overload, the
            // earlier flag is not restored here.
            if (parent != null)
                this.Dictionary.SetCosObject("/Parent", parent);

            return objectID;
        }

        private long AssignNestedObjectIDs(PDFDictionary dictionary, CosSaveSession context, long objectID)
        {
            string[] keys = dictionary.Keys;

            foreach (string key in keys)
            {
                PDFCosObject cosObject = dictionary.GetCosObject(key, null);
                if (cosObject != null)
                {
                    objectID = cosObject.AssignObjectID(context, objectID, false);
                    continue;
                }

                PDFDictionary subDict = dictionary.GetDictionary(key, null);
                if (subDict != null)
                {
                    objectID = this.AssignNestedObjectIDs(subDict, context, objectID);
                    continue;
                }

                PDFArray array = dictionary.GetArray(key, null);
                if (array != null)
                {
                    objectID = this.AssignNestedObjectIDs(array, context, objectID);
                    continue;
                }
            }

            return objectID;
        }

        private long AssignNestedObjectIDs(PDFArray array, CosSaveSession context, long objectID)
        {
            for (int i = 0; i < array.Length; i++)
            {
                PDFCosObject cosObject = array.GetItem(i) as PDFCosObject;
                if (cosObject != null)
                {
                    objectID = cosObject.AssignObjectID(context, objectID, false);
                    continue;
                }
                PDFDictionary dict = array.GetItem(i) as PDFDictionary;
                if (dict != null)
                {
                    objectID = this.AssignNestedObjectIDs(dict, context, objectID);
                    continue;
                }
                PDFArray subArray = array.GetItem(i) as PDFArray;
                if (subArray != null)
                {
                    objectID = this.AssignNestedObjectIDs(subArray, context, objectID);
                    continue;
                }
            }

            return objectID;
        }

        /// <summary>
        /// Assigns the object ID of the PDF object.
        /// </summary>
        /// <param name="context">The save context.</param>
        /// <param name="objectID">The object ID.</param>
        /// <returns>The next sequential number for processing next object.</returns>
        internal long AssignObjectID(CosSaveSession context, long objectID)
        {
            // Stops cycles and shared references: an object already seen in this session is
            // skipped and the counter stays the same.
            if (this.saveSessionID == context.SessionID)
                return objectID;

            this.saveSessionID = context.SessionID;

            // In a full save every object is renumbered. In an incremental update only modified
            // objects with no source ID get a new ID; the rest keep theirs.
            if ((this.Modified && context.IsIncrementalUpdate && this.sourceObjectID == 0)
                || !context.IsIncrementalUpdate)
            {
                // reset the object ID
                this.cosObjectID = objectID;
                objectID++;
            }

            PDFCosObject parent = this.Dictionary.GetCosObject("/Parent", null);
            // The modified flag is saved first because SetCosObject sets it; restoring it keeps
            // putting /Parent back from counting as a change in incremental updates.
            bool modified = this.Dictionary.Modified;
            this.Dictionary.Remove("/Parent");
            objectID = this.AssignDictionaryObjectIDs(this.dictionary, context, objectID);
            if (parent != null)
            {
                this.Dictionary.SetCosObject("/Parent", parent);
                this.Dictionary.Modified = modified;
            }

            return objectID;
        }

        /// <summary>
        /// Assigns the object IDs starting with the pages object.
        /// </summary>
        /// <param name="context">The save context.</param>
        /// <param name="objectID">The object ID.</param>
        /// <returns>The next sequential number for processing next object.</returns>
        internal long AssignCatalogObjectIDs(CosSaveSession context, long objectID)
        {
            // Throws if /Pages or its /Kids is missing; the catalog must already contain both.
            PDFCosObject pagesCatalog = this.Dictionary.GetCosObject("/Pages", null);
            PDFArray kids = pagesCatalog.Dictionary.GetArray("/Kids", null);

            int index;
            // Page kids are numbered first, in /Kids order, so pages get the lowest IDs after the
            // start value.
            for (index = 0; index < kids.Length; index++)
            {
                PDFCosObject kid = kids.GetItem(index) as PDFCosObject;
                if (kid != null)
                {
                    objectID = kid.AssignObjectID(context, objectID);
                }
            }

            string[] keys = this.Dictionary.Keys;

            foreach (string key in keys)
            {
                // /Pages is skipped because the pages object is never numbered here; its kids were
                // handled above.
                if (key == "/Pages")
                    continue;

                PDFCosObject cosObject = this.Dictionary.GetCosObject(key, null);
                if (cosObject != null)
                {
                    objectID = cosObject.AssignObjectID(context, objectID);
                    continue;
                }

                PDFDictionary subDict = this.Dictionary.GetDictionary(key, null);
                if (subDict != null)
                {
                    objectID = this.AssignDictionaryObjectIDs(subDict, context, objectID);
                    continue;
                }

                PDFArray array = this.Dictionary.GetArray(key, null);
                if (array != null)
                {
                    objectID = this.AssignArrayObjectIDs(array, context, objectID);
                    continue;
                }
            }

            return objectID;
        }

        /// <summary>
        /// Assigns the object IDs of the objects in the dictionary.
        /// </summary>
        /// <param name="dictionary">The dictionary.</param>
        /// <param name="context">The context.</param>
        /// <param name="objectID">The object ID.</param>
        /// <returns>The next sequential number for processing next object.</returns>
        internal virtual long AssignDictionaryObjectIDs(PDFDictionary dictionary, CosSaveSession context, long objectID)
        {
            // Keys are copied up front so the dictionary can change during the walk without
            // breaking the loop.
            string[] keys = dictionary.Keys;

            foreach (string key in keys)
            {
                PDFCosObject cosObject = dictionary.GetCosObject(key, null);
                if (cosObject != null)
                {
                    objectID = cosObject.AssignObjectID(context, objectID);
                    continue;
                }

                // GetDictionary also returns the dictionary of a COS object, but COS objects were
                // already handled above, so only plain dictionaries reach this branch.
                PDFDictionary subDict = dictionary.GetDictionary(key, null);
                if (subDict != null)
                {
                    objectID = this.AssignDictionaryObjectIDs(subDict, context, objectID);
                    continue;
                }

                PDFArray array = dictionary.GetArray(key, null);
                if (array != null)
                {
                    objectID = this.AssignArrayObjectIDs(array, context, objectID);
                    continue;
                }
            }

            return objectID;
        }

        /// <summary>
        /// Assigns the object IDs of the objects in the array.
        /// </summary>
        /// <param name="array">The array.</param>
        /// <param name="context">The context.</param>
        /// <param name="objectID">The object ID.</param>
        /// <returns>The next sequential number for processing next object.</returns>
        internal long AssignArrayObjectIDs(PDFArray array, CosSaveSession context, long objectID)
        {
            for (int i = 0; i < array.Length; i++)
            {
                PDFCosObject cosObject = array.GetItem(i) as PDFCosObject;
                if (cosObject != null)
                {
                    objectID = cosObject.AssignObjectID(context, objectID);
                    continue;
                }
                PDFDictionary dict = array.GetItem(i) as PDFDictionary;
                if (dict != null)
                {
                    objectID = this.AssignDictionaryObjectIDs(dict, context, objectID);
                    continue;
                }
                PDFArray subArray = array.GetItem(i) as PDFArray;
                if (subArray != null)
                {
                    objectID = this.AssignArrayObjectIDs(subArray, context, objectID);
                    continue;
                }
            }

            return objectID;
        }

        /// <summary>
        /// Writes the object to the PDF file.
        /// </summary>
        internal override void Save(CosSaveSession context, PDFSecurityManager securityManager, long parentObjectID)
        {
            // Each object is written once per session, even if it is reached from many places.
            if (this.IsObjectSaved(context.SessionID))
                return;

            base.Save(context, securityManager, parentObjectID);
            byte[] data;
            // In an incremental update, unchanged objects are not written again; their children
            // are still visited below.
            if (this.Modified || !context.IsIncrementalUpdate)
            {
                // encrypt the stream data
                data = null;
                byte[] diskData = this.Stream;
                if (diskData != null)
                {
                    // The object number is used in encryption, and the generation number is always
                    // 0, so IDs must be assigned before saving.
                    // The metadata stream stays plain when the security manager says so.
                    bool plainMetadata = securityManager != null && !securityManager.EncryptMetadata && this.dictionary.GetString("/Type", "") == "/Metadata";
                    data = PDFHelper.EncryptStreamData(plainMetadata ? null : securityManager, (int)this.cosObjectID, 0, diskData);
                    // /Length is set to the encrypted size before the dictionary is written, since
                    // encryption can change the length.
                    this.dictionary.SetInteger("/Length", data.Length);
                }

                // and get offset
                this.objectOffset = context.DestinationStream.Position;

                long writeObjectID = this.cosObjectID;
                // In an incremental update, an object loaded from the source file is written under
                // its source number, so it replaces that object.
                if (context.IsIncrementalUpdate && this.sourceObjectID != 0)
                    writeObjectID = this.sourceObjectID;

                WriteValueToStream(context.DestinationStream,
                                   string.Format(CultureInfo.InvariantCulture, "{0} 0 obj\n", writeObjectID));
                // The dictionary is written with cosObjectID as the parent ID even when the header
                // uses the source number.
                this.dictionary.Save(context, securityManager, this.cosObjectID);

                if (data != null)
                {
                    WriteValueToStream(context.DestinationStream, "\nstream\n");
                    context.DestinationStream.Write(data, 0, data.Length);
                    WriteValueToStream(context.DestinationStream, "\nendstream");
                }
                WriteValueToStream(context.DestinationStream, "\nendobj\n");
            }

            // insert to xref
            if (context.IsPartialFlush)
                context.Xref[this.cosObjectID] = this.objectOffset;

            // Save sub objects as usual, do not call cos objects. 
            // The /Parent is being taken care of 
            PDFCosObject parent = this.Dictionary.GetCosObject("/Parent", null);
            // Mask modification to avoid saving Parent Modification
            bool modified = this.Dictionary.Modified;
            this.Dictionary.Remove("/Parent");

            // Children are saved after this object is closed, so objects are never nested in the
            // output.
            this.SaveDictionary(this.dictionary, context, securityManager);

            if (parent != null)
            {
                this.Dictionary.SetCosObject("/Parent", parent);
                this.Dictionary.Modified = modified;
            }
        }

        /// <summary>
        /// Saves the objects referenced by the dictionary.
        /// </summary>
        /// <param name="dictionary">The dictionary.</param>
        /// <param name="context">The context.</param>
        /// <param name="securityManager">The security manager.</param>
        internal virtual void SaveDictionary(PDFDictionary dictionary, CosSaveSession context,
                                         PDFSecurityManager securityManager)
        {
            // The value that is read is thrown away.
            dictionary.GetString("/Type", "");

            string[] keys = dictionary.Keys;

            foreach (string key in keys)
            {
                PDFCosObject cosObject = dictionary.GetCosObject(key, null);
                if (cosObject != null)
                {
                    cosObject.Save(context, securityManager, 0);
                    continue;
                }

                PDFDictionary subDict = dictionary.GetDictionary(key, null);
                if (subDict != null)
                {
                    this.SaveDictionary(subDict, context, securityManager);
                    continue;
                }

                PDFArray array = dictionary.GetArray(key, null);
                if (array != null)
                {
                    this.SaveArray(array, context, securityManager);
                    continue;
                }
            }
        }

        /// <summary>
        /// Saves the objects referenced by the array.
        /// </summary>
        internal void SaveArray(PDFArray array, CosSaveSession context, PDFSecurityManager securityManager)
        {
            for (int i = 0; i < array.Length; i++)
            {
                PDFCosObject cosObject = array.GetItem(i) as PDFCosObject;
                if (cosObject != null)
                {
                    // Objects in arrays are saved with parent ID -1, while those in dictionaries
                    // are saved with 0.
                    cosObject.Save(context, securityManager, -1);
                }
                else
                {
                    PDFDictionary dict = array.GetItem(i) as PDFDictionary;
                    if (dict != null)
                    {
                        this.SaveDictionary(dict, context, securityManager);
                    }
                    else
                    {
                        PDFArray subArray = array.GetItem(i) as PDFArray;
                        if (subArray != null)
                        {
                            this.SaveArray(subArray, context, securityManager);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Writes the object to the cross reference table.
        /// </summary>
        internal override void SaveXref(CosSaveSession context)
        {
            if (this.IsXrefSaved(context.SessionID))
                return;

            base.SaveXref(context);

            // Only saved modified objects
            if (this.Modified || !context.IsIncrementalUpdate)
            {
                // insert to xref
                if (context.IsIncrementalUpdate)
                {
                    // Incremental entries are collected in a map by number, using the source
                    // number when there is one, to match the header written by Save.
                    long soid = this.SourceObjectID != 0 ? this.SourceObjectID : this.ObjectID;
                    context.Xref[soid] = this.objectOffset;
                }
                else
                {
                    // Example: offset 1234 gives "0000001234 00000 n \n", 20 bytes; the entry must
                    // follow the same order in which objects were numbered.
                    string xrefLine = string.Format("{0:0000000000} 00000 n \n", this.objectOffset);
                    WriteValueToStream(context.DestinationStream, xrefLine);
                }
            }

            // Save sub objects as usual, do not call cos objects. 
            // The /Parent is being taken care of 
            PDFCosObject parent = this.Dictionary.GetCosObject("/Parent", null);
            // Mask modification to avoid saving Parent Modification
            bool modified = this.Dictionary.Modified;
            this.Dictionary.Remove("/Parent");

            this.SaveDictionaryXref(this.dictionary, context);

            if (parent != null)
            {
                this.Dictionary.SetCosObject("/Parent", parent);
                this.Dictionary.Modified = modified;
            }
        }

        /// <summary>
        /// Writes the objects referenced by the dictionary to the cross reference table.
        /// </summary>
        /// <param name="dictionary">The dictionary object to save.</param>
        /// <param name="context">The context.</param>
        internal virtual void SaveDictionaryXref(PDFDictionary dictionary, CosSaveSession context)
        {
            dictionary.GetString("/Type", "");

            string[] keys = dictionary.Keys;

            foreach (string key in keys)
            {
                PDFCosObject cosObject = dictionary.GetCosObject(key, null);
                if (cosObject != null)
                {
                    cosObject.SaveXref(context);
                    continue;
                }

                PDFDictionary subDict = dictionary.GetDictionary(key, null);
                if (subDict != null)
                {
                    this.SaveDictionaryXref(subDict, context);
                    continue;
                }

                PDFArray array = dictionary.GetArray(key, null);
                if (array != null)
                {
                    this.SaveArrayXref(array, context);
                    continue;
                }
            }
        }

        /// <summary>
        /// Writes the objects referenced by the array to the cross reference table.
        /// </summary>
        /// <param name="array">The array.</param>
        /// <param name="context">The context.</param>
        internal void SaveArrayXref(PDFArray array, CosSaveSession context)
        {
            for (int i = 0; i < array.Length; i++)
            {
                PDFCosObject cosObject = array.GetItem(i) as PDFCosObject;
                if (cosObject != null)
                {
                    cosObject.SaveXref(context);
                }
                else
                {
                    PDFDictionary dict = array.GetItem(i) as PDFDictionary;
                    if (dict != null)
                    {
                        this.SaveDictionaryXref(dict, context);
                    }
                    else
                    {
                        PDFArray subArray = array.GetItem(i) as PDFArray;
                        if (subArray != null)
                        {
                            this.SaveArrayXref(subArray, context);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Flushes the object resources.
        /// </summary>
        internal override void Release()
        {
            // Avoid flushing the object twice
            if (this.isFlushed)
                return;
            // The flag is set before releasing, so a reference cycle back to this object stops
            // here.
            this.isFlushed = true;

            if (this.streamData != null)
            {
                this.streamData.Close();
                // After this, Stream returns null and the object cannot be written again.
                this.streamData = null;
            }

            this.dictionary.Release();
        }

        /// <summary>
        /// Returns a copy of this object.
        /// </summary>
        /// <returns>Copy of this object.</returns>
        protected internal override PDFObject CloneObject(Hashtable cloningCache)
        {
            PDFObject cloned = null;
            // The cache maps each original to its clone; adding it before cloning children lets
            // shared or circular references point to the one clone.
            if (cloningCache[this] != null)
                cloned = cloningCache[this] as PDFObject;
            else
            {
                PDFCosObject newObj = new PDFCosObject();
                cloningCache[this] = newObj;
                newObj.Dictionary = this.Dictionary.CloneObject(cloningCache) as PDFDictionary;
                // The clone gets a new object ID and source ID of 0; the stream bytes are copied,
                // not shared.
                newObj.Stream = this.Stream;
                cloned = newObj;
            }

            return cloned;
        }

        /// <summary>
        /// Returns a copy of the current object.
        /// </summary>
        /// <param name="cloningCache">The shared cloning optimization cache.</param>
        /// <param name="noCloneKeys">The list of keys which should not be cloned.</param>
        /// <returns></returns>
        protected internal PDFCosObject CloneCosObject(Hashtable cloningCache, string[] noCloneKeys)
        {
            PDFCosObject cloned = null;
            if (cloningCache[this] != null)
                cloned = cloningCache[this] as PDFCosObject;
            else
            {
                PDFCosObject newObj = new PDFCosObject();
                cloningCache[this] = newObj;
                // Keys named in noCloneKeys are kept by reference instead of being cloned, at
                // every level.
                newObj.Dictionary = this.Dictionary.CloneDictionary(cloningCache, noCloneKeys);
                newObj.Stream = this.Stream;
                cloned = newObj;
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
            PDFCosObject cosObjectToMatch = objectToMatch as PDFCosObject;
            if (cosObjectToMatch == null)
                return false;

            if (!this.Dictionary.IsLogicalMatch(cosObjectToMatch.Dictionary))
                return false;

            // Object IDs are ignored; two objects match when their dictionaries and stream bytes
            // are equal.
            return PDFHelper.ArraysEqual(this.Stream, cosObjectToMatch.Stream);
        }
    }
}
