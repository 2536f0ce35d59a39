#region Using Directives

using System;

#endregion


namespace EvreRex.Common.Xml
{
    /// <summary>
    /// Designates the XML serialization type of a class type.
    /// </summary>
    public class XmlSerializeAsAttribute : Attribute
    {

        /// <summary>
        /// Creates a new XmlSerializeAttribute instance.
        /// </summary>
        /// <param name="aType">The serialization type</param>
        public XmlSerializeAsAttribute(XmlSerializationTypeEnum aType)
        {
            // Assigned through the virtual property, so a subclass override of the setter runs
            // during construction.
            SerializationType = aType;
        }

        /// <summary>
        /// Left at the enum's zero value only if a subclass setter skips storing it. The
        /// constructor always assigns it otherwise.
        /// </summary>
        private XmlSerializationTypeEnum MSerializationType;

        /// <summary>
        /// Serialization type.
        /// </summary>
        public virtual XmlSerializationTypeEnum SerializationType
        {
            // Public setter, so the value given to the constructor can be replaced later on the
            // same instance.
            get { return MSerializationType; }
            set { MSerializationType = value; }
        }
    }


    /// <summary>
    /// Attribute for designating a specific deserialization method for a property/field.
    /// </summary>
    public class XmlDeserializeAsAttribute : Attribute
    {

        /// <summary>
        /// Creates a new XmlDeserializeAsAttribute instance.
        /// </summary>
        /// <param name="sPropertyPath">The location of the decorated property</param>
        /// <param name="deserializationType">The deserialization type</param>
        public XmlDeserializeAsAttribute(string sPropertyPath, XmlDeserializationTypeEnum deserializationType)
        {
            // Both values go through virtual setters, so an override runs before the subclass
            // constructor body does.
            PropertyPath = sPropertyPath;
            DeserializationType = deserializationType;
        }

        /// <summary>
        /// Stored exactly as given. A null or empty path passes through unchecked.
        /// </summary>
        private string MPropertyPath;

        /// <summary>
        /// The location of the property
        /// </summary>
        public virtual string PropertyPath
        {
            // Reads back the path exactly as it was stored, with no normalization.
            get { return MPropertyPath; }
            set { MPropertyPath = value; }
        }

        private XmlDeserializationTypeEnum MDeserializationType;

        /// <summary>
        /// Gets the deserialization type for the property
        /// </summary>
        public virtual XmlDeserializationTypeEnum DeserializationType
        {
            // Returns whatever was last assigned by the constructor or the setter.
            get { return MDeserializationType; }
            set { MDeserializationType = value; }
        }
    }


    /// <summary>
    /// Attribute for designating whether a property/field is serialized
    /// </summary>
    public class XmlIgnoreSerializationAttribute : Attribute
    {

        /// <summary>
        /// Creates a new XmlIgnoreSerializationAttribute instance.
        /// </summary>
        /// <param name="bSerialize"></param>
        public XmlIgnoreSerializationAttribute(bool bSerialize)
        {
            // The constructor argument maps directly onto the property, so passing true sets the
            // ignore flag to true.
            XmlIgnoreSerialization = bSerialize;
        }

        /// <summary>
        /// Holds the ignore flag as last set by the constructor or the setter.
        /// </summary>
        private bool MXmlIgnoreSerialization;

        /// <summary>
        /// Gets or sets the boolean value for serializing the property
        /// </summary>
        public virtual bool XmlIgnoreSerialization
        {
            // Public setter, so the flag can change after construction.
            get { return MXmlIgnoreSerialization; }
            set { MXmlIgnoreSerialization = value; }
        }
    }


    /// <summary>
    /// Attribute for marking a property/field to be ignored
    /// </summary>
    public class XmlIgnoreAttribute : Attribute
    {

        /// <summary>
        /// Creates a new XmlIgnoreAttribute instance.
        /// </summary>
        public XmlIgnoreAttribute()
        {
        }
    }


    /// <summary>
    /// Thrown when an XML attribute can't be initialized from a string value
    /// </summary>
    public class InvalidXmlAttributeException : Exception
    {

        /// <summary>
        /// Creates a new InvalidXmlAttributeException instance.
        /// </summary>
        /// <param name="sMessage"></param>
        public InvalidXmlAttributeException(string sMessage) : base(sMessage)
        {
        }
    }

}
