/*
 * Wraps a file specification dictionary. It names a file in /F and can link an embedded file
 * stream through the /F entry of its /EF dictionary. Assigning an embedded file creates /EF if
 * needed, and assigning null removes /EF entirely.
 */
using GARSALIX.Components.PDF4NET.Cos;
using System;
using System.Collections.Generic;

namespace GARSALIX.Components.PDF4NET
{
    /// <summary>
    /// Represents a file specifications used for accessing a file located outside the current PDF document.
    /// </summary>
    internal class PDFFileSpecification
    {
        private PDFCosObject m_fileSpecificationObject;
        private PDFEmbeddedFile m_embeddedFile;

        /// <summary>
        /// Fresh specifications get /Type /Filespec; wrapping an existing object leaves its entries
        /// as they are.
        /// </summary>
        internal PDFFileSpecification()
            : this(new PDFCosObject())
        {
            m_fileSpecificationObject.Dictionary.SetName("/Type", "/Filespec");
        }

        internal PDFFileSpecification(PDFCosObject fileSpecificationObject)
        {
            m_fileSpecificationObject = fileSpecificationObject;
        }

        internal PDFCosObject FileSpecificationObject
        {
            get
            {
                return m_fileSpecificationObject;
            }
        }

        internal string FileName
        {
            get
            {
                return m_fileSpecificationObject.Dictionary.GetString("/F", "");
            }
            set
            {
                m_fileSpecificationObject.Dictionary.SetString("/F", value);
            }
        }

        /// <summary>
        /// The getter returns only what was last assigned through this property and does not read
        /// an /EF already in the dictionary. A wrapped existing object therefore starts with null
        /// here.
        /// </summary>
        internal PDFEmbeddedFile EmbeddedFile
        {
            get
            {
                return m_embeddedFile;
            }
            set
            {
                m_embeddedFile = value;
                if (m_embeddedFile != null)
                {
                    // An existing /EF dictionary is reused, so any other entries in it are kept.
                    PDFDictionary efDict = m_fileSpecificationObject.Dictionary.GetDictionary("/EF", null);
                    if (efDict == null)
                    {
                        efDict = new PDFDictionary();
                        m_fileSpecificationObject.Dictionary.SetDictionary("/EF", efDict);
                    }
                    efDict.SetCosObject("/F", m_embeddedFile.EmbeddedFileObject);
                }
                else
                {
                    m_fileSpecificationObject.Dictionary.Remove("/EF");
                }
            }
        }
    }
}
