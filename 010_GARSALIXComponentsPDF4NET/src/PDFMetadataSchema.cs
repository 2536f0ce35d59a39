using System.Collections.Generic;
using System.Text;
using System.Xml;
using System.IO;
using GARSALIX.Components.PDF4NET.Cos;

namespace GARSALIX.Components.PDF4NET
{
    /// <summary>
    /// Represents a metadata information of a PDF document.
    /// The <see cref="PDFMetadataSchema"/> class is used to store custom properties, which can be included in the document catalog as a metadata stream in addition to the document informatioon dictionary.
    /// </summary>
    public class PDFMetadataSchema
    {
        private string m_name;
        private string m_namespacePrefix;
        private bool m_storeSchemaInDocInfo;
        private bool m_includeNamespacePrefixInDocInfo;
        /// <summary>
        /// Insertion-ordered property names and values; names become element names under the
        /// namespace prefix.
        /// </summary>
        private Dictionary<string, string> m_properties;

        /// <summary>
        /// Initializes a new instance of <see cref="PDFMetadataSchema"/> class.
        /// </summary>
        public PDFMetadataSchema()
        {
            // Name is used as the namespace URI for both the default and the prefixed namespace.
            m_name = "http://ns.vendor.example/schema/pdf/1.4/";
            m_namespacePrefix = "garsalix";
            m_properties = new Dictionary<string, string>();
        }

        /// <summary>
        /// Gets or sets the name of the schema.
        /// </summary>
        public string Name
        {
            get
            {
                return m_name;
            }
            set
            {
                m_name = value;
            }
        }

        /// <summary>
        /// Gets or sets the namespace prefix of the schema.
        /// </summary>
        public string NamespacePrefix
        {
            get
            {
                return m_namespacePrefix;
            }
            set
            {
                m_namespacePrefix = value;
            }
        }

        /// <summary>
        /// Gets or sets a value indicating whether to store the current instance in document information dictionary.
        /// </summary>
        public bool StoreSchemaInDocInfo
        {
            get
            {
                return m_storeSchemaInDocInfo;
            }
            set
            {
                m_storeSchemaInDocInfo = value;
            }
        }

        /// <summary>
        /// Gets or sets a value indicating whether to include <see cref="PDFMetadataSchema.NamespacePrefix"/>
        /// </summary>
        public bool IncludeNamespacePrefixInDocInfo
        {
            get
            {
                return m_includeNamespacePrefixInDocInfo;
            }
            set
            {
                m_includeNamespacePrefixInDocInfo = value;
            }
        }

        /// <summary>
        /// Gets the dictionary for the custom properties of the schema.
        /// </summary>
        public Dictionary<string, string> Properties
        {
            get
            {
                return m_properties;
            }
        }

        /// <summary>
        /// Gets or sets the value of the custom property of the current instance with the specified name.
        /// </summary>
        /// <param name="propertyName">The name of the property.</param>
        /// <returns>The property value.</returns>
        public string this[string propertyName]
        {
            get
            {
                if (m_properties.ContainsKey(propertyName))
                {
                    return m_properties[propertyName];
                }
                // An unknown name returns null instead of throwing; setting a name adds or
                // replaces it.
                return null;
            }
            set
            {
                m_properties[propertyName] = value;
            }
        }

        /// <summary>
        /// Writes one rdf:Description element; the caller must supply the enclosing rdf element
        /// that declares the rdf prefix.
        /// </summary>
        internal void SaveAsXMLMetadata(System.IO.Stream stream)
        {
            // A new UTF8Encoding has no byte order mark here, and the writer is flushed but not
            // closed, so the stream stays open for the caller.
            XmlTextWriter xmlWriter = new XmlTextWriter(stream, new UTF8Encoding());
            xmlWriter.Formatting = Formatting.Indented;
            xmlWriter.WriteStartElement("rdf:Description");
            xmlWriter.WriteAttributeString("about", "");
            xmlWriter.WriteAttributeString("xmlns", Name);
            xmlWriter.WriteAttributeString("xmlns:" + NamespacePrefix, Name);
            foreach (KeyValuePair<string, string> item in m_properties)
            {
                // Each property becomes prefix:name, e.g. Approved with prefix garsalix becomes
                // garsalix:Approved.
                xmlWriter.WriteElementString(NamespacePrefix + ":" + item.Key, item.Value);
            }
            xmlWriter.WriteEndElement();
            xmlWriter.Flush();
        }
    }
}
