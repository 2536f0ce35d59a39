using System;
using System.Collections;
using System.IO;
using System.Text;

namespace GARSALIX.Components.PDF4NET.Cos
{
    /// <summary>
    /// Base class for all PDF object types.
    /// </summary>
    public abstract class PDFObject
    {
        /// <summary>
        /// An object counts as saved when its stored ID equals the current session's ID, so a new
        /// session ID makes every object unsaved again without resetting anything.
        /// </summary>
        protected int saveObjectSessionID;
        protected int saveXrefSessionID;

        /// <summary>
        /// Initializes a new instance of the <see cref="T:GARSALIX.Components.PDF4NET.Cos.PDFObject"/> class.
        /// </summary>
        public PDFObject()
        {
        }

        /// <summary>
        /// Writes the ASCII bytes of a value to the stream.
        /// </summary>
        /// <param name="pdfStream">The destination stream.</param>
        /// <param name="_value">The value to write.</param>
        protected void WriteValueToStream(Stream pdfStream, string _value)
        {
            // ASCII encoding turns any character above 127 into '?'.
            byte[] data = Encoding.ASCII.GetBytes(_value);
            pdfStream.Write(data, 0, data.Length);
        }

        /// <summary>
        /// Returns true if the object was already saved in the given save session.
        /// </summary>
        protected bool IsObjectSaved(int saveObjectSessionID)
        {
            return this.saveObjectSessionID == saveObjectSessionID;
        }

        /// <summary>
        /// Returns true if the cross reference entry was already saved in the given save session.
        /// </summary>
        protected bool IsXrefSaved(int saveXrefSessionID)
        {
            return this.saveXrefSessionID == saveXrefSessionID;
        }

        /// <summary>
        /// Saves the object to the stream.
        /// </summary>
        /// <param name="saveContext">The save context which points to the destionation file stream.</param>
        internal virtual void Save(CosSaveSession saveContext, GARSALIX.Components.PDF4NET.Security.PDFSecurityManager secManager, long objNo)
        {
            // The base records the session and writes nothing.
            saveObjectSessionID = saveContext.SessionID;
        }

        /// <summary>
        /// Marks the cross reference entry of the object as saved in the current session.
        /// </summary>
        /// <param name="saveContext">The save context.</param>
        internal virtual void SaveXref(CosSaveSession saveContext)
        {
            saveXrefSessionID = saveContext.SessionID;
        }

        internal virtual void Release()
        {
        }

        /// <summary>
        /// The base returns the same instance; PDFArray and PDFBoolean override it to return new
        /// objects.
        /// </summary>
        internal virtual PDFObject Duplicate()
        {
            return this;
        }

        /// <summary>
        /// Creates a copy of the existing object.
        /// </summary>
        /// <param name="cloningCache">The cache used to store references to cloned objects.</param>
        /// <returns>A duplicate object.</returns>
        protected internal virtual PDFObject CloneObject(Hashtable cloningCache)
        {
            // Types without an override throw here, so cloning an array fails if any item's type
            // lacks one.
            throw new NotImplementedException("Clone method not implemented in child class.");
        }

        /// <summary>
        /// Returns a boolean value indicating if the current is logically equal to another logical object.
        /// </summary>
        /// <param name="objectToMatch">The object to match to.</param>
        /// <returns>True if the current instance if logically equal to another object, otherwise false.</returns>
        protected internal virtual bool IsLogicalMatch(PDFObject objectToMatch)
        {
            // Types without an override never match anything, not even themselves.
            return false;
        }
    }
}
