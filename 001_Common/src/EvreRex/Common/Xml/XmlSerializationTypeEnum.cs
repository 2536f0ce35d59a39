using System;

namespace EvreRex.Common.Xml {
	/// <summary>
	/// Where the serialized value gets stored to.
	/// </summary>
	public enum XmlSerializationTypeEnum {
		/// <summary>
		/// Serialize to a string.
		/// </summary>
		PropertyValue,
		/// <summary>
		/// Serialize to an XInt index.
		/// </summary>
		HashCode
	}
}
