using System.Collections;

namespace GARSALIX.Components.PDF4NET.Cos
{
    /// <summary>
    /// Represents a PDF boolean type.
    /// <para>Specifici detail about this object could be found at: <see href="http://wwwimages.adobe.com/www.adobe.com/content/dam/Adobe/en/devnet/pdf/pdfs/PDF32000_2008.pdf"/> -> Section: 7.3.2</para> 
    /// </summary>
    public class PDFBoolean : PDFObject
    {
        #region private fields
        /// <summary>
        /// False when the parameterless constructor is used.
        /// </summary>
        bool _value;
        #endregion

        /// <summary>
        /// Initializes a new instance of the <see cref="T:GARSALIX.Components.PDF4NET.Cos.PDFBoolean"/> class.
        /// </summary>
        public PDFBoolean()
        {
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="T:GARSALIX.Components.PDF4NET.Cos.PDFBoolean"/> class, using a boolen <paramref name="value"/>.
        /// </summary>
        /// <param name="value">The boolean integral used to initialize the current instance.</param>
        public PDFBoolean(bool value)
        {
            this._value = value;
        }

        /// <summary>
        /// Gets or sets the boolean value stored by this PDF object.
        /// </summary>
        /// <value>The boolean value.</value>
        public bool Value
        {
            get { return _value; }
            // Value is mutable, so one instance added to several arrays changes in all of them at
            // once.
            set { _value = value; }
        }

        /// <summary>
        /// Returns a string representation of the boolean value.
        /// </summary>
        /// <returns>The string result.</returns>
        public override string ToString()
        {
            // Written in lower case, as PDF syntax requires; bool.ToString would give "True" and
            // "False".
            if (!this._value) { return "false"; }
            return "true";
        }

        /// <summary>
        /// Saves the object to the stream.
        /// </summary>
        /// <param name="saveContext">The save context which points to the destionation file stream.</param>
        internal override void Save(CosSaveSession saveContext, GARSALIX.Components.PDF4NET.Security.PDFSecurityManager secManager, long objNo)
        {
            // No separator is written here; a containing array adds the trailing space.
            this.WriteValueToStream(saveContext.DestinationStream, this.ToString());
        }

        /// <summary>
        /// Creates a copy of the existing <see cref="T:GARSALIX.Components.PDF4NET.Cos.PDFBoolean"/> object.
        /// </summary>
        /// <param name="cloningCache">The <see cref="T:GARSALIX.Components.PDF4NET.PDFCloningCache"/> object used to store references to cloned objects.</param>
        /// <returns>A duplicate <see cref="T:GARSALIX.Components.PDF4NET.Cos.PDFBoolean"/>object.</returns>
        protected internal override PDFObject CloneObject(Hashtable cloningCache)
        {
            // The cache is not used, because a boolean holds no references to other objects.
            PDFBoolean me = new PDFBoolean();
            me.Value = this.Value;
            return me;
        }

        /// <summary>
        /// Returns a boolean value indicating if the current is logically equal to another logical object.
        /// </summary>
        /// <param name="objectToMatch">The object to match to.</param>
        /// <returns>True if the current instance if logically equal to another object, otherwise false.</returns>
        protected internal override bool IsLogicalMatch(PDFObject objectToMatch)
        {
            PDFBoolean boolToMatch = objectToMatch as PDFBoolean;
            if (boolToMatch == null) { return false; }
            // Matches only another PDFBoolean holding the same value.
            return boolToMatch.Value == this.Value;
        }

        internal override PDFObject Duplicate()
        {
            // Returns a new instance, so changing Value on the copy leaves the original untouched.
            return new PDFBoolean(_value);
        }
    }
}
