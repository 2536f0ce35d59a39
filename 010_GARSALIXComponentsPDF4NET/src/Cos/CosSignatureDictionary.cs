/*
 * Copies another dictionary and records, while writing, where the /ByteRange and /Contents values
 * land in the output stream. The constructor turns /Contents into a raw CosSymbol and adds a blank
 * /ByteRange placeholder, and Save notes stream positions around those values so their exact byte
 * locations are known after the save.
 */
using System;
using System.Globalization;
using GARSALIX.Components.PDF4NET.Security;

namespace GARSALIX.Components.PDF4NET.Cos
{
    internal class CosSignatureDictionary : PDFDictionary
    {
        long contentsStartOffset;
        long contentsEndOffset;
        long byteRangeOffset;

        internal CosSignatureDictionary()
            : base()
        {

        }

        internal CosSignatureDictionary(PDFDictionary source)
            : base()
        {
            String[] sourceKeys = source.Keys;
            // Entries are copied key by key through Duplicate before /Contents and /ByteRange are
            // replaced below.
            foreach (String key in sourceKeys)
                SetObject(key, source[key].Duplicate());

            PDFString contents = source["/Contents"] as PDFString;
            // Only a PDFString /Contents is replaced; its bytes become a raw string in a
            // CosSymbol, which is written as-is with no escaping or encryption.
            if (contents != null)
            {
                String strContents = GARSALIX.Components.PDF4NET.CommonMethods.ToRawString(contents.BinaryValue);
                SetObject("/Contents", new CosSymbol(strContents));
            }
            // Always added as a bracketed run of spaces of fixed width; ByteRangeOffset marks
            // where it starts in the output.
            SetObject("/ByteRange", new CosSymbol("[                                ]"));
        }

        internal long ContentsStartOffset
        {
            get { return contentsStartOffset; }
            set { contentsStartOffset = value; }
        }

        internal long ContentsEndOffset
        {
            get { return contentsEndOffset; }
            set { contentsEndOffset = value; }
        }

        internal long ByteRangeOffset
        {
            get { return byteRangeOffset; }
            set { byteRangeOffset = value; }
        }

        internal override void Save(CosSaveSession sessions, PDFSecurityManager securityManager, long objId)
        {
            string[] keys = this.Keys;

            WriteValueToStream(sessions.DestinationStream, "<<\r\n");

            foreach (string key in keys)
            {
                PDFObject val = GetObject(key);
                PDFCosObject cosObj = val as PDFCosObject;

                // Indirect values are written as a reference with generation 0, and offsets are
                // recorded only for direct values.
                if (cosObj != null)
                {
                    // write in indirect reference form: i.e. (x 0 R)
                    WriteValueToStream(sessions.DestinationStream, string.Format(CultureInfo.InvariantCulture, "{0} {1} 0 R\n", key, cosObj.ObjectID));
                }
                else
                {
                    // Positions are read after the key and its trailing space, so a recorded start
                    // points at the first byte of the value.
                    WriteValueToStream(sessions.DestinationStream, string.Format(CultureInfo.InvariantCulture, "{0} ", key));
                    // for digital signature
                    if (key == "/ByteRange")
                        byteRangeOffset = sessions.DestinationStream.Position;
                    // for digital signature
                    if (key == "/Contents")
                        contentsStartOffset = sessions.DestinationStream.Position;
                    val.Save(sessions, securityManager, objId);
                    // for digital signature
                    if (key == "/Contents")
                        contentsEndOffset = sessions.DestinationStream.Position;
                    // The /Contents end position is taken before this newline, so end minus start
                    // equals the length of that value as written.
                    WriteValueToStream(sessions.DestinationStream, "\n");
                }
            }

            WriteValueToStream(sessions.DestinationStream, ">>");
        }
    }
}
