/*
 * Represents an indirect reference to another object by its object number and generation number,
 * writes itself as text such as "12 0 R", and supports cloning and value comparison.
 */
using System;
using GARSALIX.Components.PDF4NET.Security;
using System.Globalization;


namespace GARSALIX.Components.PDF4NET.Cos
{
    internal class CosReference : PDFObject
    {
        long refObjectId;
        int refSeqNo;

        public CosReference()
            : base()
        {
        }

        /// <summary>
        /// The object number is taken as an int but stored in a long field.
        /// </summary>
        public CosReference(int refObjectId, int refSeqNo)
            : base()
        {
            this.refObjectId = refObjectId;
            this.refSeqNo = refSeqNo;
        }

        public long RefObjectId
        {
            get { return refObjectId; }
            set { refObjectId = value; }
        }

        public int RefSeqNo
        {
            get { return refSeqNo; }
            set { refSeqNo = value; }
        }

        public override String ToString()
        {
            // With refObjectId 12 and refSeqNo 0 this yields "12 0 R"; invariant culture keeps the
            // digits independent of the current locale.
            return string.Format(CultureInfo.InvariantCulture, "{0} {1} R", refObjectId, refSeqNo);
        }

        internal override void Save(GARSALIX.Components.PDF4NET.Cos.CosSaveSession sessions, PDFSecurityManager securityManager, long objId)
        {
            // Writes only the reference text; the security manager and object id are not used.
            WriteValueToStream(sessions.DestinationStream, this.ToString());
        }

        protected internal override PDFObject CloneObject(System.Collections.Hashtable cloningCache)
        {
            CosReference newRef = new CosReference();
            newRef.RefObjectId = this.RefObjectId;
            newRef.RefSeqNo = this.RefSeqNo;

            return newRef;
        }

        protected internal override bool IsLogicalMatch(PDFObject objectToMatch)
        {
            CosReference objToRef = objectToMatch as CosReference;

            if (objToRef == null)
                return false;

            // Two references match only when both numbers are equal, whatever their object
            // identity.
            return (refObjectId == objToRef.RefObjectId) && (refSeqNo == objToRef.RefSeqNo);
        }
    }
}
