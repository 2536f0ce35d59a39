using System;
using System.Collections.Generic;
using System.Text;
using GARSALIX.Components.PDF4NET.Cos;
using GARSALIX.Components.PDF4NET.Codec;

namespace GARSALIX.Components.PDF4NET
{
    /// <summary>
    /// Represents a JavaScript action of a PDF document.
    /// </summary>
    public class PDFJavaScript
    {
        /// <summary>
        /// Action dictionary with /S /JavaScript; /JS always ends up as a stream object, so Script
        /// can read it as a stream.
        /// </summary>
        private PDFCosObject m_jsObject;

        /// <summary>
        /// Initializes a new instance of <see cref="PDFJavaScript"/> class.
        /// </summary>
        public PDFJavaScript()
        {
            PDFCosObject javaScriptStreamObject = new PDFCosObject();
            m_jsObject = new PDFCosObject();
            m_jsObject.Dictionary.SetName("/S", "/JavaScript");
            m_jsObject.Dictionary.SetCosObject("/JS", javaScriptStreamObject);
        }

        /// <summary>
        /// Initializes a new instance of <see cref="PDFJavaScript"/> class.
        /// </summary>
        /// <param name="javaScript">The JavaScript string.</param>
        public PDFJavaScript(string javaScript)
            : this()
        {
            this.Script = javaScript;
        }

        internal PDFJavaScript(PDFCosObject javaScriptObject)
            : this()
        {
            // The parameterless constructor has already built a fresh action; only /JS is taken
            // over from the source object.
            PDFObject javaScriptItem = javaScriptObject.Dictionary.GetObject("/JS");
            if (javaScriptItem == null)
            {
                javaScriptItem = new PDFCosObject();
                m_jsObject.Dictionary.SetObject("/JS", javaScriptItem);
            }
            else
            {
                PDFString jsString = javaScriptItem as PDFString;
                if (jsString != null)
                {
                    // A script stored as a string is moved into a new stream so reading and
                    // writing always go through a stream.
                    javaScriptItem = new PDFCosObject();
                    m_jsObject.Dictionary.SetObject("/JS", javaScriptItem);
                    this.Script = jsString.Value;
                }
                else
                {
                    // An existing stream is shared with the source object, so changes to Script
                    // write into it.
                    m_jsObject.Dictionary.SetObject("/JS", javaScriptItem);
                }
            }
        }

        internal PDFCosObject JavaScriptObject
        {
            get
            {
                return m_jsObject;
            }
        }

        /// <summary>
        /// Gets or sets the JavaScript string.
        /// </summary>
        public string Script
        {
            get
            {
                string jsStr = "";
                PDFCosObject jsItem = m_jsObject.Dictionary.GetCosObject("/JS", null);
                // Throws if /JS is not a cos object, which the constructors never allow.
                jsStr = CommonMethods.DecodePdfString(jsItem.DecodedStream);
                return jsStr;
            }
            set
            {
                if (value == null)
                {
                    throw new ArgumentNullException("Script", "script cannot be null.");
                }
                // Note that in order to represent Unicode characters, the 
                //javaScriptcontained in the PDF string object is encoded using 
                //UTF-16BE, 
                byte[] jsBytes = System.Text.Encoding.BigEndianUnicode.GetBytes("\uFEFF" + value);
                PDFCosObject jsItem = m_jsObject.Dictionary.GetCosObject("/JS", null);
                if (jsBytes.Length > 32)
                {
                    jsBytes = PDFHelper.EncodeFlate(jsBytes);
                    jsItem.Dictionary.SetName("/Filter", "/FlateDecode");
                }
                else
                {
                    // A short script is stored plain, so a /Filter left by a longer one goes.
                    jsItem.Dictionary.Remove("/Filter");
                }
                jsItem.Stream = jsBytes;
            }
        }
    }
}
