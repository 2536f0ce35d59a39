using System.Drawing;

namespace EvreRex.Common.Xml
{
	/// <summary>
	/// Element and attribute names and messages of the XmlSerializer.
	/// </summary>
	internal static class FiscalResource
	{
		/// <summary>Attribute holding a property's type name.</summary>
		public const string PropertyTypeAttribute = "type";
		/// <summary>Attribute holding a list item's index.</summary>
		public const string SerializationTypeAttribute = "index";
		public static readonly string VersionAttribute = "version";
		public static readonly string ProductVersionAttribute = "product";
		public static readonly string ProductLabel = "EvreRex.Common";
		public static readonly string NullAttribute = "null";
		public static readonly string FontFamilyAttribute = "Family";
		public static readonly string FontSizeAttribute = "Size";
		public static readonly string FontStyleAttribute = "Style";
		public static readonly string WidthAttribute = "Width";
		public static readonly string HeightAttribute = "Height";
		public static readonly string XAttribute = "X";
		public static readonly string YAttribute = "Y";
		/// <summary>Separator of the A, R, G, B values of a colour.</summary>
		public static readonly string Space = ", ";
		/// <summary>Types of this assembly are written by full name, others assembly-qualified.</summary>
		public static readonly string FiscalDocumentTypeName = "EvreRex.Common.";
		public static readonly string FontTypeName = typeof(Font).FullName;
		public static readonly string ColorTypeName = typeof(Color).FullName;
		public static readonly string SizeTypeName = typeof(Size).AssemblyQualifiedName;
		public static readonly string SizeFTypeName = typeof(SizeF).AssemblyQualifiedName;
		public static readonly string PointTypeName = typeof(Point).AssemblyQualifiedName;
		public static readonly string RectangleTypeName = typeof(Rectangle).AssemblyQualifiedName;
		public static readonly string UnkownRootNode = "The root node is not a {0}.";
		public static readonly string InvalidXmlPropertyIndex = "The property index path does not start at the control.";
		public static readonly string InvalidXmlColorData = "Invalid data at line {0}, position {1}.";
	}
}
