using System;
using System.Collections.Generic;
using GARSALIX.Components.PDF4NET.Cos;
using GARSALIX.Components.PDF4NET.Codec;

namespace GARSALIX.Components.PDF4NET
{
    /// <summary>
    /// Represents a properties of a PDF document.
    /// </summary>
    public class PDFDocumentInformation
    {
        /// <summary>
        /// All standard properties are read from and written to this object's dictionary; nothing
        /// is cached.
        /// </summary>
        private PDFCosObject m_rawDocInfo;
        private PDFCustomProperties m_customProperties;

        /// <summary>
        /// Initializes a new instance of <see cref="PDFDocumentInformation"/> class with default properties.
        /// </summary>
        public PDFDocumentInformation()
            : this(new PDFCosObject())
        {
            // The parameterless constructor fills Creator, Producer and both dates; the internal
            // constructor leaves an existing dictionary as is.
            this.Creator = "PDF4NET (http://www.vendor.example)";
            this.Producer = "PDF4NET (http://www.vendor.example)";
            this.CreationDate = DateTime.Now;
            this.ModDate = DateTime.Now;
        }

        internal PDFDocumentInformation(PDFCosObject rawDocInfo)
        {
            m_rawDocInfo = rawDocInfo;
            // These keys are passed so the custom property view leaves the standard entries out.
            string[] standardProps = new string[] { "Title", "Author", "Subject", "Keywords", "Creator", "Producer", "CreationDate", "ModDate", "Trapped" };
            m_customProperties = new PDFCustomProperties(m_rawDocInfo.Dictionary, standardProps);
        }

        internal PDFCosObject DocInfoObject
        {
            get
            {
                return m_rawDocInfo;
            }
            set
            {
                // Replacing the object does not rebuild the custom properties, which still work on
                // the old dictionary.
                m_rawDocInfo = value;
            }
        }

        /// <summary>
        /// Gets the document information dictionary of the current instance.
        /// </summary>
        public PDFDictionary Dictionary
        {
            get
            {
                return m_rawDocInfo.Dictionary;
            }
        }

        /// <summary>
        /// Gets or sets the document’s title.
        /// </summary>
        public string Title
        {
            get
            {
                // A missing entry reads as an empty string, not null.
                return m_rawDocInfo.Dictionary.GetString("/Title", "");
            }
            set
            {
                SetTextStringItem("/Title", value);
            }
        }

        /// <summary>
        /// Gets or sets the name of the person who created the document.
        /// </summary>
        public string Author
        {
            get
            {
                return m_rawDocInfo.Dictionary.GetString("/Author", "");
            }
            set
            {
                SetTextStringItem("/Author", value);
            }
        }

        /// <summary>
        /// Gets or sets the subject of the document.
        /// </summary>
        public string Subject
        {
            get
            {
                return m_rawDocInfo.Dictionary.GetString("/Subject", "");
            }
            set
            {
                SetTextStringItem("/Subject", value);
            }
        }

        /// <summary>
        /// Gets or sets the keywords associated with the document.
        /// </summary>
        public string Keywords
        {
            get
            {
                return m_rawDocInfo.Dictionary.GetString("/Keywords", "");
            }
            set
            {
                SetTextStringItem("/Keywords", value);
            }
        }

        /// <summary>
        /// Gets or sets the name of the application that created the document, if the document was converted to PDF from another format.
        /// </summary>
        public string Creator
        {
            get
            {
                return m_rawDocInfo.Dictionary.GetString("/Creator", "");
            }
            set
            {
                SetTextStringItem("/Creator", value);
            }
        }

        /// <summary>
        /// Gets or sets the name of the application that converted the document.
        /// </summary>
        public string Producer
        {
            get
            {
                return m_rawDocInfo.Dictionary.GetString("/Producer", "");
            }
            set
            {
                SetTextStringItem("/Producer", value);
            }
        }

        /// <summary>
        /// Gets or sets the date and time the document was created.
        /// </summary>
        public DateTime CreationDate
        {
            get
            {
                string strValue = m_rawDocInfo.Dictionary.GetString("/CreationDate", "");
                if (strValue.Length == 0)
                {
                    // A missing or empty date reads as DateTime.MinValue, the same value the
                    // setter uses to remove the entry.
                    return DateTime.MinValue;
                }
                return CommonMethods.ParsePdfDate(strValue);
            }
            set
            {
                // Setting DateTime.MinValue removes /CreationDate, so it round-trips with the
                // getter.
                string strValue = value == DateTime.MinValue ? null : CommonMethods.ToPdfDateString(value);
                SetTextStringItem("/CreationDate", strValue);
            }
        }

        /// <summary>
        /// Gets or sets the date and time the document was most recently modified.
        /// </summary>
        public DateTime ModDate
        {
            get
            {
                string strValue = m_rawDocInfo.Dictionary.GetString("/ModDate", "");
                if (strValue.Length == 0)
                {
                    return DateTime.MinValue;
                }
                return CommonMethods.ParsePdfDate(strValue);
            }
            set
            {
                // Setting DateTime.MinValue removes /ModDate instead of writing a date.
                string strValue = value == DateTime.MinValue ? null : CommonMethods.ToPdfDateString(value);
                SetTextStringItem("/ModDate", strValue);
            }
        }

        /// <summary>
        /// Gets the custom property collection of the <see cref="PDFDocumentInformation"/> object.
        /// </summary>
        public PDFCustomProperties CustomProperties
        {
            get
            {
                return m_customProperties;
            }
        }

        /// <summary>
        /// A null value removes the key instead of writing an empty string.
        /// </summary>
        private void SetTextStringItem(string key, string value)
        {
            if (value == null)
            {
                m_rawDocInfo.Dictionary.Remove(key);
            }
            else
            {
                m_rawDocInfo.Dictionary.SetString(key, value);
            }
        }
    }
}
