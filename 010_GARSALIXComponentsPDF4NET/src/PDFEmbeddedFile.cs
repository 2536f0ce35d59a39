/*
 * Wraps the stream object of a file embedded in a PDF. The file bytes are kept Flate-compressed in
 * the stream. The uncompressed length is written to /DL and to /Size in the /Params dictionary,
 * which also holds the creation and modification dates. Whichever setter first needs /Params
 * creates it, and writing FileData also stamps ModifyDate with the current time.
 */
using System;
using System.Collections.Generic;
using GARSALIX.Components.PDF4NET.Cos;
using GARSALIX.Components.PDF4NET.Codec;
using System.IO;

namespace GARSALIX.Components.PDF4NET
{
    /// <summary>
    /// Represents a file embedded in a PDF document.
    /// </summary>
    internal class PDFEmbeddedFile
    {
        /// <summary>
        /// The dictionary and stream of this object are what every property reads and writes. File
        /// specifications reach the same object through EmbeddedFileObject.
        /// </summary>
        private PDFCosObject m_efObject;

        internal PDFEmbeddedFile()
        {
            m_efObject = new PDFCosObject();
            // New objects are typed at once; the constructor that takes an existing object leaves
            // that object's dictionary untouched.
            m_efObject.Dictionary.SetName("/Type", "/EmbeddedFile");
        }

        internal PDFEmbeddedFile(PDFCosObject efObject)
        {
            m_efObject = efObject;
        }

        internal PDFCosObject EmbeddedFileObject
        {
            get
            {
                return m_efObject;
            }
        }

        /// <summary>
        /// Gets or sets the embedded file data.
        /// </summary>
        public byte[] FileData
        {
            get
            {
                // Returns the stream after its filters are decoded, so callers get the original
                // bytes rather than the compressed ones.
                byte[] fileData = m_efObject.DecodedStream;
                return fileData;
            }
            set
            {
                if (value == null)
                {
                    throw new ArgumentNullException("fileData", "fileData cannot be null.");
                }
                // /Filter, /DL and /Size are set together with the stream so a reader can decode
                // it and know its length. For example, 1000 input bytes give /DL 1000 and /Size
                // 1000, whatever the compressed size.
                m_efObject.Stream = PDFHelper.EncodeFlate(value);
                m_efObject.Dictionary.SetName("/Filter", "/FlateDecode");
                m_efObject.Dictionary.SetInteger("/DL", value.Length);
                PDFDictionary pdfParamsDict = m_efObject.Dictionary.GetDictionary("/Params", null);
                if (pdfParamsDict == null)
                {
                    pdfParamsDict = new PDFDictionary();
                    m_efObject.Dictionary.SetDictionary("/Params", pdfParamsDict);
                }
                pdfParamsDict.SetInteger("/Size", value.Length);
                ModifyDate = DateTime.Now;
            }
        }

        /// <summary>
        /// Gets or sets the MIME type of the file.
        /// </summary>
        public string MimeType
        {
            get
            {
                // The stored name begins with a slash, which is stripped before conversion. An
                // absent entry returns an empty string without any conversion.
                string sub = m_efObject.Dictionary.GetString("/Subtype", "");
                if (sub.Length > 0)
                {
                    sub = PDFClipboardStream.ConvertMimeTypeStrFromPDFToSystem(sub.Substring(1));
                }
                return sub;
            }
            set
            {
                string mime = PDFClipboardStream.ConvertMimeTypeStrFromSystemToPDF(value);
                // The slash is added back so the MIME type is written as a PDF name.
                m_efObject.Dictionary.SetName("/Subtype", "/" + mime);
            }
        }

        /// <summary>
        /// Gets or sets the date and time when the embedded file was created
        /// </summary>
        public DateTime CreationDate
        {
            get
            {
                // A missing /Params dictionary or an empty date string yields DateTime.MinValue
                // rather than an error.
                DateTime creationDate = DateTime.MinValue;
                PDFDictionary pdfParamsDict = m_efObject.Dictionary.GetDictionary("/Params", null);
                if (pdfParamsDict != null)
                {
                    string strDate = pdfParamsDict.GetString("/CreationDate", "");
                    if (strDate != "")
                    {
                        creationDate = CommonMethods.ParsePdfDate(strDate);
                    }
                }
                return creationDate;
            }
            set
            {
                PDFDictionary pdfParamsDict = m_efObject.Dictionary.GetDictionary("/Params", null);
                if (pdfParamsDict == null)
                {
                    pdfParamsDict = new PDFDictionary();
                    m_efObject.Dictionary.SetDictionary("/Params", pdfParamsDict);
                }
                pdfParamsDict.SetDate("/CreationDate", value);
            }
        }

        /// <summary>
        /// Gets or sets the date and time the embedded file was last modified.
        /// </summary>
        public DateTime ModifyDate
        {
            get
            {
                // Uses the same fallback as CreationDate: DateTime.MinValue when nothing is
                // stored.
                DateTime modDate = DateTime.MinValue;
                PDFDictionary pdfParamsDict = m_efObject.Dictionary.GetDictionary("/Params", null);
                if (pdfParamsDict != null)
                {
                    string strDate = pdfParamsDict.GetString("/ModDate", "");
                    if (strDate != "")
                    {
                        modDate = CommonMethods.ParsePdfDate(strDate);
                    }
                }
                return modDate;
            }
            set
            {
                // Looking up /Params first keeps any size or creation date already stored there; a
                // new dictionary is made only when none exists.
                PDFDictionary pdfParamsDict = m_efObject.Dictionary.GetDictionary("/Params", null);
                if (pdfParamsDict == null)
                {
                    pdfParamsDict = new PDFDictionary();
                    m_efObject.Dictionary.SetDictionary("/Params", pdfParamsDict);
                }
                pdfParamsDict.SetDate("/ModDate", value);
            }
        }
    }
}
