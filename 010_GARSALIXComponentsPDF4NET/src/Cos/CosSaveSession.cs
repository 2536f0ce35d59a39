/*
 * Carries the state shared by one save pass: the output stream, whether the save is incremental or
 * a partial flush, the save format, an xref map, the set of objects already visited and the last
 * object number handed out. It only stores values; callers read and update them as the save
 * proceeds.
 */
using System.Collections.Generic;
using GARSALIX.Components.PDF4NET.Security;
using System.IO;

namespace GARSALIX.Components.PDF4NET.Cos
{
    internal class CosSaveSession
    {
        int sessionID;

        Stream destinationStream;

        bool isIncrementalUpdate;

        bool isPartialFlush;

        PDFDocumentSaveFormat saveFormat;

        /// <summary>
        /// Xref and VisitedObjects are not created in the constructor, so they stay null until a
        /// caller assigns them.
        /// </summary>
        Dictionary<long, long> xref;

        Dictionary<PDFCosObject, bool> visitedObjects;

        long lastAssignedObjectID;

        internal CosSaveSession(int sessionID, Stream destinationStream, bool isIncrementalUpdate)
            : base()
        {
            this.sessionID = sessionID;
            this.destinationStream = destinationStream;
            this.isIncrementalUpdate = isIncrementalUpdate;
            // The format starts as Regular; the partial-flush flag starts false and the last
            // assigned id starts at zero.
            saveFormat = PDFDocumentSaveFormat.Regular;
        }

        internal int SessionID
        {
            get { return sessionID; }
            set { sessionID = value; }
        }

        internal Stream DestinationStream
        {
            get { return destinationStream; }
            set { destinationStream = value; }
        }

        internal bool IsIncrementalUpdate
        {
            get { return isIncrementalUpdate; }
            set { isIncrementalUpdate = value; }
        }

        internal bool IsPartialFlush
        {
            get { return isPartialFlush; }
            set { isPartialFlush = value; }
        }

        internal PDFDocumentSaveFormat SaveFormat
        {
            get { return saveFormat; }
            set { saveFormat = value; }
        }

        internal Dictionary<long, long> Xref
        {
            get { return xref; }
            set { xref = value; }
        }

        internal Dictionary<PDFCosObject, bool> VisitedObjects
        {
            get { return visitedObjects; }
            set { visitedObjects = value; }
        }

        internal long LastAssignedObjectID
        {
            get { return lastAssignedObjectID; }
            set { lastAssignedObjectID = value; }
        }
    }
}
