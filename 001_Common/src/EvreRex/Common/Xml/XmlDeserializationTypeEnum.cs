namespace EvreRex.Common.Xml
{
    /// <summary>
    /// Where the serialized value gets deserialized from.
    /// </summary>
    public enum XmlDeserializationTypeEnum
    {
        /// <summary>
        /// Deserialize from a string.
        /// </summary>
        PropertyValue,
        /// <summary>
        /// Deserialize from an XInt index.
        /// </summary>
        PropertyIndex
    }
}
