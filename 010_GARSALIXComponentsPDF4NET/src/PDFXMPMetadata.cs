/*
 * Keeps the COS object that carries a PDF's XMP metadata together with a collection of extra
 * schemas, and rebuilds the XMP packet from them. ApplyChanges(PDFDocument) writes the full packet
 * into a new MemoryStream: the header, Dublin Core, pdf and xmp descriptions built from the
 * document information, each schema's own XML, then the closing tags. It then installs that stream
 * on the object. ApplyChanges(PDFDocumentInformation) runs separately and copies schema properties
 * into the document information's custom properties for schemas flagged to be stored there.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.IO;
using System.Xml;
using GARSALIX.Components.PDF4NET.Cos;

namespace GARSALIX.Components.PDF4NET
{
    /// <summary>
    /// Represents the extensible metadata, that links a PDF document with
    /// XMP metadata.
    /// </summary>
    /// <remarks>
    /// XMPMetadata is the extensible metadata that links PDF documents with XMP
    /// metadata. For more information see <see href="http://www.adobe.com/products/xmp/pdfs/xmpspec.pdf">Extensible Metadata
    /// Platform (XMP) Specification</see>.
    /// </remarks>
    public class PDFXMPMetadata
    {
        /// <summary>
        /// The public constructor creates this object tagged /Type /Metadata and /Subtype /XML. The
        /// internal one wraps an object passed in, leaving its dictionary as it is.
        /// </summary>
        PDFCosObject metadataObject;
        PDFMetadataSchemaCollection schemas;

        #region Constructors
        /// <summary>
        /// Initializes an new instance of the XMPMetadata.
        /// </summary>
        public PDFXMPMetadata()
        {
            // Both constructors build the schema collection from null rather than from
            // metadataObject's content.
            schemas = new PDFMetadataSchemaCollection(null);
            this.metadataObject = new PDFCosObject();

            metadataObject.Dictionary.SetName("/Type", "/Metadata");
            metadataObject.Dictionary.SetName("/Subtype", "/XML");
        }

        /// <summary>
        /// Initializes an instance of this class.
        /// </summary>
        /// <param name="metadataObject"></param>
        internal PDFXMPMetadata(PDFCosObject metadataObject)
        {
            schemas = new PDFMetadataSchemaCollection(null);
            this.metadataObject = metadataObject;
        }
        #endregion

        #region Public Properties
        /// <summary>
        /// Gets the metadata object.
        /// </summary>
        internal PDFCosObject MetadataObject
        {
            get { return metadataObject; }
            set { metadataObject = value; }
        }

        /// <summary>
        /// Gets the metadata schemas.
        /// </summary>
        public PDFMetadataSchemaCollection MetadataSchemas
        {
            get { return schemas; }
        }
        #endregion

        #region Methods
        internal void ApplyChanges(PDFDocument doc)
        {
            // The packet is written completely in memory before it is assigned, so the object's
            // stream changes only once the whole packet has been written.
            MemoryStream str = new MemoryStream();
            ApplyChanges(str, doc);
            metadataObject.InternalStream = str;
        }

        internal void ApplyChanges(Stream stream, PDFDocument doc)
        {
            // Opens the x:xmpmeta and rdf:RDF elements that every description below is nested in.
            // The trailer written after the schemas closes them in reverse order.
            PDFHelper.WriteAscii(stream, "<?xpacket begin=\"\" id=\"W5M0MpCehiHzreSzNTczkc9d\"?>\r\n<x:xmpmeta xmlns:x=\"adobe:ns:meta/\" x:xmptk=\"Adobe XMP Core 4.2.1-c041\">\r\n<rdf:RDF xmlns:rdf=\"http://www.w3.org/1999/02/22-rdf-syntax-ns#\" >\r\n");            
            // Dublin Core goes first and its XML writer is flushed inside, so the "\r\n" and
            // schema output that follow land after it in the stream.
            ApplyDublinCoreChanges(stream, doc);
            PDFHelper.WriteAscii(stream, "\r\n");
            for (int i = 0; i < schemas.Count; i++)
            {
                schemas[i].SaveAsXMLMetadata(stream);
            }
            PDFHelper.WriteAscii(stream, "</rdf:RDF>\r\n</x:xmpmeta>\r\n<?xpacket end=\"w\"?>\r\n");
        }

        internal void ApplyChanges(PDFDocumentInformation info)
        {
            for (int i = 0; i < schemas.Count; i++)
            {
                // Schemas not flagged StoreSchemaInDocInfo add nothing to the document
                // information.
                if (schemas[i].StoreSchemaInDocInfo == false) continue;

                // With the prefix flag set, prefix "abc" and property "Id" give the key "abc:Id";
                // otherwise the key is just "Id".
                string key = schemas[i].IncludeNamespacePrefixInDocInfo == false ? "" : schemas[i].NamespacePrefix + ":";

                foreach (KeyValuePair<string, string> pair in schemas[i].Properties)
                {
                    info.CustomProperties[key + pair.Key] = pair.Value;
                }
            }
        }

        internal void ApplyDublinCoreChanges(Stream stream, PDFDocument doc)
        {
            // These DateTime.Now values are used only when there is no document information; the
            // modify date is one second after the create date.
            string createDate = CommonMethods.ToXmpDateString(DateTime.Now);
            string modDate = CommonMethods.ToXmpDateString(DateTime.Now.AddSeconds(1));

            string author = "";
            string title = "";
            string subject = "";
            string keywords = "";
            string creator = "";
            string producer = "";

            //Get the basic PDF document information
            if (doc.DocumentInformation != null)
            {
                title = doc.DocumentInformation.Title;
                author = doc.DocumentInformation.Author;
                subject = doc.DocumentInformation.Subject;
                keywords = doc.DocumentInformation.Keywords;
                creator = doc.DocumentInformation.Creator;
                producer = doc.DocumentInformation.Producer;
                // When document information exists, its dates replace both defaults outright.
                createDate = CommonMethods.ToXmpDateString(doc.DocumentInformation.CreationDate);
                modDate = CommonMethods.ToXmpDateString(doc.DocumentInformation.ModDate);
            }

            // The parameterless UTF8Encoding emits no byte-order mark, and no XML declaration is
            // written, so the output sits directly inside the packet.
            XmlTextWriter writer = new XmlTextWriter(stream, new UTF8Encoding());
            writer.Formatting = Formatting.Indented;
            // The prefixed element and attribute names are written as given. The rdf namespace
            // itself is declared in the ASCII header, not by this writer.
            writer.WriteStartElement("rdf:Description");
            writer.WriteAttributeString("rdf:about", "");
            writer.WriteAttributeString("xmlns:dc", "http://purl.org/dc/elements/1.1/");
            writer.WriteElementString("dc:format", "application/pdf");
            writer.WriteStartElement("dc:title");
            writer.WriteStartElement("rdf:Alt");
            writer.WriteStartElement("rdf:li");
            writer.WriteString(title);
            writer.WriteEndElement();
            writer.WriteEndElement();
            writer.WriteEndElement();
            writer.WriteStartElement("dc:description");
            writer.WriteStartElement("rdf:Alt");
            writer.WriteStartElement("rdf:li");
            writer.WriteString(subject);
            writer.WriteEndElement();
            writer.WriteEndElement();
            writer.WriteEndElement();
            // An empty keyword string leaves out dc:subject entirely, but pdf:Keywords is still
            // written below with an empty value.
            if (keywords.Length > 0)
            {
                writer.WriteStartElement("dc:subject");
                writer.WriteStartElement("rdf:Bag");

                // Splits on both commas and spaces, so "pdf tools" yields two rdf:li entries,
                // "pdf" and "tools".
                string[] keywordsArray = keywords.Split(',', ' ');
                for (int i = 0; i < keywordsArray.Length; i++)
                {
                    writer.WriteStartElement("rdf:li");
                    writer.WriteString(keywordsArray[i]);
                    writer.WriteEndElement();
                }
                writer.WriteEndElement();
                writer.WriteEndElement();
            }
            writer.WriteStartElement("dc:creator");
            writer.WriteStartElement("rdf:Seq");
            // dc:creator receives the Author value; the Creator value goes to xmp:CreatorTool
            // further down.
            writer.WriteElementString("rdf:li", author);
            writer.WriteEndElement();
            writer.WriteEndElement();
            // This third end tag closes the Dublin Core rdf:Description, so the pdf description
            // that follows is its sibling rather than its child.
            writer.WriteEndElement();
            writer.WriteStartElement("rdf:Description");
            writer.WriteAttributeString("rdf:about", "");
            writer.WriteAttributeString("xmlns:pdf", "http://ns.adobe.com/pdf/1.3/");

            writer.WriteElementString("pdf:Keywords", keywords);
            writer.WriteElementString("pdf:Producer", producer);
            writer.WriteEndElement();
            writer.WriteStartElement("rdf:Description");
            writer.WriteAttributeString("rdf:about", "");
            writer.WriteAttributeString("xmlns:xmp", "http://ns.adobe.com/xap/1.0/");
            writer.WriteElementString("xmp:CreatorTool", creator);
            writer.WriteElementString("xmp:CreateDate", createDate);
            writer.WriteElementString("xmp:ModifyDate", modDate);
            writer.WriteEndElement();

            // The writer is flushed but not closed, because closing an XmlTextWriter also closes
            // the underlying stream that the caller still writes schemas and the trailer to.
            writer.Flush();
        }
        #endregion
    }
}
