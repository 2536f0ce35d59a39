/*
 * Saves the public instance properties of a DoubleBufferingControl to XML by reflection and loads
 * them back onto the same control. Saving writes a root element named after the control's runtime
 * type. WriteProperties then goes through each writable, non-excluded property and passes it to a
 * type-specific writer, recursing into nested objects, collection items and array items. Loading
 * checks the root, records its version attribute, and hands the first child node to
 * LoadProperties. LoadProperties uses each element's type and serialization-type attributes to
 * pick array, list, indexed-lookup, scalar, drawing-structure or nested-object handling. The
 * reader's position is the state shared by all loaders: each one consumes a fixed run of nodes and
 * stops where its caller expects.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Reflection;
using System.Windows.Forms;
using System.Xml;

namespace EvreRex.Common.Xml
{
	/// <summary>
	/// Class for performing serialization/deserialization on the DoubleBufferingControl and its child classes
	/// </summary>
	public class XmlSerializer
	{
		#region Members

		/// <summary>
		/// Control whose runtime type names the root element and supplies the property list; the
		/// constructor guarantees it is not null.
		/// </summary>
		private DoubleBufferingControl _control;
		/// <summary>
		/// Names skipped by WriteProperties; null means nothing is excluded. Loading does not
		/// consult this list.
		/// </summary>
		private string[] _excludedProperties;
		/// <summary>
		/// Depth of the first node inside the root element, set together with _startDepth by
		/// LoadFromXml.
		/// </summary>
		private int _propertiesDepth = 0;
		private int _startDepth;
		/// <summary>
		/// Value of the root's version attribute captured on load; SaveToXml writes the control
		/// assembly's full name under that same attribute.
		/// </summary>
		private string _assemblyFullName;

		#endregion

		#region Constructors

		/// <summary>
		/// Constructor
		/// </summary>
		///<param name="aControl">The control on which you want to perform xml serialization/deserialization</param>
		public XmlSerializer(DoubleBufferingControl aControl)
		{
			// The control is required because every save and load starts from its runtime type.
			if (aControl == null)
			{
				throw new ArgumentNullException("Cannot construct XmlSerializer. Null control passed in construction!");
			}
			_control = aControl;
		}

		/// <summary>
		/// Constructor
		/// </summary>
		/// <param name="aControl">The control on which you want to perform xml serialization/deserialization</param>
		/// <param name="anExcludedProperties">Array of control properties which should NOT be serialized/deserialized</param>
		public XmlSerializer(DoubleBufferingControl aControl, string[] anExcludedProperties):this(aControl)
		{
			// The caller's array reference is stored as is, so later edits to that array change
			// which properties are written.
			_excludedProperties = anExcludedProperties;
		}

		#endregion

		#region Properties

		/// <summary>
		/// Array of control properties which should not be serialized/deserialized
		/// </summary>
		public string[] ExcludedProperties
		{
			get { return _excludedProperties; }
			set { _excludedProperties = value; }
		}

		#endregion

		#region Methods

		/// <summary>
		/// Load from a xml file the properties of this control
		/// </summary>
		/// <param name="aStream">Stream to read from</param>
		public virtual void LoadFromXml(Stream aStream)
		{
			PropertyInfo[] properties;

			// Taken from the runtime type, so properties declared on derived control classes are
			// loaded too.
			properties = _control.GetType().GetProperties(BindingFlags.Public | BindingFlags.Instance);
			using (XmlTextReader reader = new XmlTextReader(aStream))
			{
				// Whitespace nodes are dropped, so the fixed counts of Read calls in the
				// Load*Property helpers land on elements, text and end elements only.
				reader.WhitespaceHandling = WhitespaceHandling.None;
				while (reader.Read())
				{
					// A node that is not an element named after the control's runtime type raises
					// InvalidXmlDocumentException.
					if (reader.NodeType == XmlNodeType.Element && reader.Name == _control.GetType().Name)
					{
						//we found the root node
						reader.MoveToFirstAttribute();
						do
						{
							// Only the version attribute is kept from the root; other root
							// attributes are passed over.
							if (reader.Name == FiscalResource.VersionAttribute)
							{
								_assemblyFullName = reader.Value;
							}
						} while (reader.MoveToNextAttribute());

						// Moves from the root's attributes onto its first child node, where
						// LoadProperties begins.
						reader.Read();
						_propertiesDepth = _startDepth = reader.Depth;

						LoadProperties(reader, properties, _control);
					}
					else
					{
						throw new InvalidXmlDocumentException(string.Format(FiscalResource.UnkownRootNode, _control.GetType().Name));
					}
				}
			}
		}

		/// <summary>
		/// Load from a xml file the properties of this control
		/// </summary>
		/// <param name="sFilePath">The file path to read from</param>
		public virtual void LoadFromXml(string sFilePath)
		{
			// FileMode.Open requires the file to exist; the stream is disposed once loading
			// returns or throws.
			using (FileStream aFileStream = new FileStream(sFilePath, FileMode.Open))
			{
				LoadFromXml(aFileStream);
			}
		}

		/// <summary>
		/// Assigns each sibling element at the reader's level to the public property of target with
		/// the same name. It returns at the first end element, which is the parent's close, or
		/// right after a run of list items. Recursive calls for nested objects leave the reader on
		/// the child's end element, so the caller's next Read moves past it.
		/// </summary>
		private void LoadProperties(XmlTextReader reader, PropertyInfo[] properties, object target)
		{
			string PropertyName = string.Empty;
			string PropertyType = string.Empty;
			string SerializationType = string.Empty;

			do
			{
				if (reader.NodeType == XmlNodeType.EndElement)
				{
					return;
				}

				// Advances over non-element nodes until an element is reached.
				while (reader.NodeType != XmlNodeType.Element)
				{
					reader.Read(); //accept no content or whitespace
				}

				// Empty elements are not assigned, so the property keeps its current value. This
				// covers the elements WriteNullProperty writes with only attributes.
				if (!reader.IsEmptyElement)
				{
					//read the current node attributes values
					GetCurrentNodeAttrributesValues(reader, out PropertyType, out SerializationType);

					PropertyName = reader.Name;
					// A type attribute ending in "[]" marks an array; each child element then
					// carries the item type and a serialization-type index.
					if (PropertyType.EndsWith("[]"))
					{
						//array
						ArrayList aList = new ArrayList();
						reader.Read();

						GetCurrentNodeAttrributesValues(reader, out PropertyType, out SerializationType);
						// The first item's type attribute fixes the conversion type for every
						// item.
						Type type = Type.GetType(PropertyType);

						//while we have array items
						while (SerializationType != string.Empty)
						{
							// The item's value comes from the element name, since
							// WriteArrayProperty names each item element by its ToString(). It is
							// converted with CurrentUICulture.
							aList.Add(System.Convert.ChangeType(reader.Name, type, CultureInfo.CurrentUICulture));
							reader.Read();
							GetCurrentNodeAttrributesValues(reader, out PropertyType, out SerializationType);
						}

						//get the slected property
						PropertyInfo selectedProperty= null; 
						// When no property matches, selectedProperty stays null and the SetValue
						// below throws NullReferenceException.
						for (int i = 0; i < properties.Length; i++)
						{
							if (properties[i].Name == PropertyName)
							{
								selectedProperty = properties[i];
								break;
							}
						}

						//and set the converted array
						selectedProperty.SetValue(target, aList.ToArray(type), null);
					}
					else
					{
						//property
						//load list property
						if (SerializationType != string.Empty)
						{
							// A serialization type on a non-array element marks the first item
							// written by WriteListProperty. At this point target is the list
							// object itself, and the cast throws InvalidCastException if it is not
							// an IList.
							IList aList = (IList)target;
							// Item instances must be assignable to the type of the list's int
							// indexer.
							Type itemType = GetListItemType(target);

							//create objects depending on their metadata in xml
							do
							{
								// The concrete class comes from the element's type attribute and
								// is built with its parameterless constructor; a type that does
								// not resolve or is not assignable raises
								// InvalidXmlDocumentException.
								object aNewObject = Activator.CreateInstance(GetAssignableType(reader, PropertyType, itemType));
								//and go to child nodes
								reader.Read();
								// Fills the new item from its child elements; the call returns on
								// the item's end element.
								LoadProperties(reader, aNewObject.GetType().GetProperties(BindingFlags.Instance | BindingFlags.Public), aNewObject);
								//add the object to the list
								aList.Add(aNewObject);
								//read new metadata types and serialization from xml
								reader.Read();
								// Reads the next sibling's attributes; a node with no
								// serialization type ends the run.
								GetCurrentNodeAttrributesValues(reader, out PropertyType, out SerializationType);
							} while (SerializationType != string.Empty);
							// Returns without the outer Read, so the caller's own Read moves past
							// the node this loop stopped on.
							return;
						}
						else
						{
							//get the property
							PropertyInfo selectedProperty = null;
							for (int i = 0; i < properties.Length; i++)
							{
								if (properties[i].Name == PropertyName)
								{
									selectedProperty = properties[i];
									break;
								}
							}

							// Elements naming no public property of target are not assigned.
							if (selectedProperty != null)
							{
								//load object property
								object[] attributes = selectedProperty.GetCustomAttributes(typeof(XmlDeserializeAsAttribute), true);
								// XmlDeserializeAs with PropertyIndex means the element text is an
								// integer index into an indexed property reached through the
								// attribute's dotted path.
								if (attributes.Length > 0 && ((XmlDeserializeAsAttribute)attributes[0]).DeserializationType == XmlDeserializationTypeEnum.PropertyIndex)
								{
									//get the property value with the specified index
									XmlDeserializeAsAttribute att = (XmlDeserializeAsAttribute)attributes[0];
									// For a path "Ctl.Pages.Item", paths[0] must equal the
									// control's type name. The loop fetches the Pages object from
									// the control and stops at the Item property on that object's
									// type without evaluating it.
									string[] paths = att.PropertyPath.Split('.');
									if (this._control.GetType().Name != paths[0])
									{
										throw new InvalidXmlAttributeException(FiscalResource.InvalidXmlPropertyIndex);
									}

									PropertyInfo theProperty = null;
									object theObject = this._control;
									for (int i = 1; i < paths.Length; i++)
									{
										theProperty = theObject.GetType().GetProperty(paths[i]);
										if (i < paths.Length - 1)
										{
											theObject = theProperty.GetValue(theObject, null);
										}
									}

									//set the value to returned property
									reader.Read();
									// Int32.Parse throws FormatException if the text is not an
									// integer.
									int index = Int32.Parse(reader.Value);
									object value = theProperty.GetValue(theObject, new object[] { index });
									selectedProperty.SetValue(target, value, null);
									// Moves from the text node to the property's end element.
									reader.Read();
								}
								else
								{
									//get the property value
									reader.Read();  
									// A text child holds a scalar value; an element child starts a
									// structured value.
									if (reader.NodeType == XmlNodeType.Text)
									{
										//value type property
										LoadTypedProperty(reader, selectedProperty, target, PropertyType);
									}
									else if (reader.NodeType == XmlNodeType.Element)
									{
										//reference type property
										if (PropertyType.StartsWith(FiscalResource.FontTypeName))
										{
											LoadFontProperty(reader, selectedProperty, target);
										}
										else if (PropertyType == FiscalResource.SizeTypeName)
										{
											LoadSizeProperty(reader, selectedProperty, target);
										}
										else if (PropertyType == FiscalResource.SizeFTypeName)
										{
											LoadSizeFProperty(reader, selectedProperty, target);
										}
										else if (PropertyType == FiscalResource.PointTypeName)
										{
											LoadPointProperty(reader, selectedProperty, target);
										}
										else if (PropertyType == FiscalResource.RectangleTypeName)
										{
											LoadRectangleProperty(reader, selectedProperty, target);
										}
										else
										{
											// The type attribute names the runtime class written
											// by WriteReferenceProperty; it must be assignable to
											// the declared property type.
											Type aType = GetAssignableType(reader, PropertyType, selectedProperty.PropertyType);
											object aObject = Activator.CreateInstance(aType);
											// The reader is on the first child element, and the
											// recursion consumes the children up to this
											// property's end element.
											LoadProperties(reader, aObject.GetType().GetProperties(BindingFlags.Instance | BindingFlags.Public), aObject);
											//set the object as the current property value
											selectedProperty.SetValue(target, aObject, null);
										}
									}

									// Leaves the reader on this property's end element so that the
									// outer Read moves on to the next sibling.
									if (reader.NodeType != XmlNodeType.EndElement)
									{
										reader.Read();
									}
								}
							}
						}
					}
				}
			} while (reader.Read());
		}

		private void LoadTypedProperty(XmlTextReader reader, PropertyInfo selectedProperty, object target, string PropertyType)
		{
			//load a property of a common data type
			if (PropertyType.StartsWith(FiscalResource.ColorTypeName))
			{
				//the Color structure
				string data = reader.Value;
				// Expects four comma-separated integers in FromArgb order: "255,10,20,30" gives
				// A=255, R=10, G=20, B=30. Any other count throws through ThrowXmlException.
				string[] rgba = data.Split(',');
				if (rgba.Length != 4)
				{
					ThrowXmlException(reader);
				}

				// Convert.ToInt32 uses the current culture; a component outside 0–255 makes
				// Color.FromArgb throw ArgumentException.
				Color aColor = Color.FromArgb(System.Convert.ToInt32(rgba[0]), System.Convert.ToInt32(rgba[1]), System.Convert.ToInt32(rgba[2]), System.Convert.ToInt32(rgba[3]));
				selectedProperty.SetValue(target, aColor, null);
			}
			else
			{
				//all other scalar property values
				object value = reader.Value;
				if (selectedProperty.PropertyType.IsEnum)
				{
					// Enum text is parsed as the Int32 that WriteEnumProperty writes.
					int aValue = Int32.Parse((string)value);
					selectedProperty.SetValue(target, aValue, null);
				}
				else
				{
					// InvariantCulture makes "1.5" parse as 1.5 whatever the machine's decimal
					// separator is.
					selectedProperty.SetValue(target, System.Convert.ChangeType(value, selectedProperty.PropertyType, CultureInfo.InvariantCulture), null);
				}
			}
		}

		private void ThrowXmlException(XmlTextReader reader)
		{
			// Every format error here uses the colour-data message, filled with the reader's line
			// number and position.
			throw new InvalidXmlDocumentException(string.Format(FiscalResource.InvalidXmlColorData, reader.LineNumber, reader.LinePosition));
		}

		private Type GetAssignableType(XmlTextReader reader, string typeName, Type baseType)
		{
			// Type.GetType resolves a name without an assembly part only from the calling assembly
			// or mscorlib, so types defined elsewhere need an assembly-qualified name in the type
			// attribute.
			Type aType = Type.GetType(typeName);
			if (aType == null || !baseType.IsAssignableFrom(aType))
			{
				ThrowXmlException(reader);
			}
			// Reached only with a resolved, assignable type, because ThrowXmlException always
			// throws.
			return aType;
		}

		private static Type GetListItemType(object list)
		{
			// Returns the type of the first public indexer that takes one int and is not typed
			// object. For example, a CollectionBase subclass with a Widget this[int] yields
			// Widget. If there is none, the result is object.
			foreach (PropertyInfo info in list.GetType().GetProperties(BindingFlags.Instance | BindingFlags.Public))
			{
				ParameterInfo[] parameters = info.GetIndexParameters();
				if (parameters.Length == 1 && parameters[0].ParameterType == typeof(int) && info.PropertyType != typeof(object))
				{
					return info.PropertyType;
				}
			}
			return typeof(object);
		}

		private void GetCurrentNodeAttrributesValues(XmlTextReader reader, out string outPropertyType, out string outSerializationType)
		{
			//get property type and serialization type
			outPropertyType = outSerializationType = string.Empty;
			if (reader.AttributeCount > 0)
			{
				//and set them back to the reader
				reader.MoveToFirstAttribute();

				do
				{
					switch (reader.Name)
					{
						case FiscalResource.PropertyTypeAttribute:
							outPropertyType = reader.Value;
							break;
						case FiscalResource.SerializationTypeAttribute:
							outSerializationType = reader.Value;
							break;
						default:
							break;
					}
				} while (reader.MoveToNextAttribute());

				// Returns from the attributes to the element, so the caller's Name, IsEmptyElement
				// and Read apply to the element.
				reader.MoveToElement();
			}
		}

		/// <summary>
		/// Load from xml a font property
		/// </summary>
		/// <param name="reader">The current reader</param>
		/// <param name="selectedProperty">The current selected property</param>
		/// <param name="target">The control on which to load the font</param>
		private void LoadFontProperty(XmlTextReader reader, PropertyInfo selectedProperty, object target)
		{
			// The reader starts on the family element. Each text is reached with one Read, and two
			// more Reads pass its end element and open the next child. The style element's name is
			// not checked.
			if (reader.NodeType != XmlNodeType.Element || reader.Name != FiscalResource.FontFamilyAttribute)
			{
				ThrowXmlException(reader);
			}

			reader.Read();
			string family = reader.Value;

			reader.Read();
			reader.Read();
			if (reader.NodeType != XmlNodeType.Element || reader.Name != FiscalResource.FontSizeAttribute)
			{
				ThrowXmlException(reader);
			}

			reader.Read();
			// The size is parsed through decimal with InvariantCulture, matching the float that
			// WriteFontProperty writes.
			float size = (float)System.Convert.ToDecimal(reader.Value, CultureInfo.InvariantCulture);

			reader.Read();
			reader.Read();
			reader.Read();
			// The integer is cast straight to FontStyle flags and parsed with the current culture.
			FontStyle style = (FontStyle)System.Convert.ToInt32(reader.Value);

			reader.Read();
			// These two Reads pass the style end element and stop on the property's end element.
			reader.Read();

			selectedProperty.SetValue(target, new Font(family, size, style), null);
		}

		private void LoadSizeProperty(XmlTextReader reader, PropertyInfo selectedProperty, object target)
		{
			//the size structure
			if (reader.NodeType != XmlNodeType.Element || reader.Name != FiscalResource.WidthAttribute)
			{
				ThrowXmlException(reader);
			}

			reader.Read();
			string widthText = reader.Value;
			reader.Read();
			reader.Read();

			if (reader.NodeType != XmlNodeType.Element || reader.Name != FiscalResource.HeightAttribute)
			{
				ThrowXmlException(reader);
			}

			reader.Read();
			string heightText = reader.Value;
			reader.Read();
			reader.Read();

			int width = Int32.Parse(widthText);
			int height = Int32.Parse(heightText);

			Size aSize = new Size(width, height);
			selectedProperty.SetValue(target, aSize, null);
		}

		private void LoadSizeFProperty(XmlTextReader reader, PropertyInfo selectedProperty, object target)
		{
			//the size structure
			if (reader.NodeType != XmlNodeType.Element || reader.Name != FiscalResource.WidthAttribute)
			{
				ThrowXmlException(reader);
			}

			reader.Read();
			string widthText = reader.Value;
			reader.Read();
			reader.Read();

			if (reader.NodeType != XmlNodeType.Element || reader.Name != FiscalResource.HeightAttribute)
			{
				ThrowXmlException(reader);
			}

			reader.Read();
			string heightText = reader.Value;
			reader.Read();
			reader.Read();

			float width = float.Parse(widthText, CultureInfo.InvariantCulture);
			float height = float.Parse(heightText, CultureInfo.InvariantCulture);

			SizeF aSize = new SizeF(width, height);
			selectedProperty.SetValue(target, aSize, null);
		}

		private void LoadPointProperty(XmlTextReader reader, PropertyInfo selectedProperty, object target)
		{
			//the point structure
			if (reader.NodeType != XmlNodeType.Element || reader.Name != FiscalResource.XAttribute)
			{
				ThrowXmlException(reader);
			}

			reader.Read();
			string xText = reader.Value;
			reader.Read();
			reader.Read();

			if (reader.NodeType != XmlNodeType.Element || reader.Name != FiscalResource.YAttribute)
			{
				ThrowXmlException(reader);
			}

			reader.Read();
			string yText = reader.Value;
			reader.Read();
			reader.Read();

			int x = Int32.Parse(xText);
			int y = Int32.Parse(yText);

			Point aPoint = new Point(x, y);
			selectedProperty.SetValue(target, aPoint, null);
		}

		private void LoadRectangleProperty(XmlTextReader reader, PropertyInfo selectedProperty, object target)
		{
			//the rectangle structure
			Rectangle aRectangle = new Rectangle();
			// Depth of the rectangle's first child element, so an X element nested inside an
			// earlier child does not match.
			int oldDepth = reader.Depth;

			// Skips earlier children, such as Location and Size elements that
			// WriteReferenceProperty may emit, until X at this depth is reached.
			while (!(reader.NodeType == XmlNodeType.Element && reader.Name == FiscalResource.XAttribute &&
				reader.Depth == oldDepth))
			{
				reader.Read();
			}

			// After X, values are read in the fixed order Y, Width, Height; the names of those
			// elements are not checked.
			reader.Read();
			aRectangle.X = Int32.Parse(reader.Value);
			reader.Read();
			reader.Read();

			reader.Read();
			aRectangle.Y = Int32.Parse(reader.Value);
			reader.Read();
			reader.Read();

			reader.Read();
			aRectangle.Width = Int32.Parse(reader.Value);
			reader.Read();
			reader.Read();

			reader.Read();
			aRectangle.Height = Int32.Parse(reader.Value);
			reader.Read();
			// Leaves the reader on the property's end element.
			reader.Read();

			selectedProperty.SetValue(target, aRectangle, null);
		}

		/// <summary>
		/// Save to a xml file the properties of this control
		/// </summary>
		/// <param name="aStream">Stream to write to</param>
		public virtual void SaveToXml(Stream aStream)
		{
			//get the properties of this control
			PropertyInfo[] properties = _control.GetType().GetProperties(BindingFlags.Instance | BindingFlags.Public);

			// Indented UTF-8 output; disposing the writer ends the document.
			using (XmlTextWriter writer = new XmlTextWriter(aStream, System.Text.Encoding.UTF8))
			{
				writer.Formatting = Formatting.Indented;
				// The root is named after the runtime type, the same name LoadFromXml requires.
				writer.WriteStartElement(_control.GetType().Name);
				writer.WriteStartAttribute(FiscalResource.ProductVersionAttribute);
				writer.WriteValue(FiscalResource.ProductLabel);
				writer.WriteEndAttribute();
				writer.WriteStartAttribute(FiscalResource.PropertyTypeAttribute);
				writer.WriteValue(_control.GetType().AssemblyQualifiedName);
				writer.WriteEndAttribute();
				writer.WriteStartAttribute(FiscalResource.VersionAttribute);
				// Stored under the version attribute, which LoadFromXml reads back into
				// _assemblyFullName.
				writer.WriteValue(_control.GetType().Assembly.FullName);
				writer.WriteEndAttribute();

				WriteProperties(writer, _control, properties);

				writer.WriteEndElement();
			}
		}

		/// <summary>
		/// Save to a xml file the properties of this control
		/// </summary>
		/// <param name="sFilePath">The file path to save to</param>
		public virtual void SaveToXml(string sFilePath)
		{
			// FileMode.CreateNew throws IOException if the file already exists.
			using (FileStream aFileStream = new FileStream(sFilePath, FileMode.CreateNew))
			{
				SaveToXml(aFileStream);
			}
		}

		/// <summary>
		/// Writes one element per property in the order reflection returns them. The SerializeAs
		/// attribute chooses between writing the value and writing only its hash code.
		/// </summary>
		private void WriteProperties(XmlTextWriter writer, object target, PropertyInfo[] properties)
		{
			foreach (PropertyInfo info in properties)
			{
				// Only properties with a setter are written, matching the SetValue calls used when
				// loading.
				if (info.CanWrite &&
					(_excludedProperties == null || !new List<string>(_excludedProperties).Contains(info.Name)))
				{
					//test for ignore attribute
					object[] attributes = info.GetCustomAttributes(typeof(XmlIgnoreSerializationAttribute), true);
					// Only the first XmlIgnoreSerialization attribute found is consulted.
					if (attributes.Length > 0 &&
						(attributes[0] as XmlIgnoreSerializationAttribute).XmlIgnoreSerialization)
					{
						continue;
					}

					XmlSerializationTypeEnum type = XmlSerializationTypeEnum.PropertyValue;
					
					//test for serialize as attribute
					attributes = info.GetCustomAttributes(typeof(XmlSerializeAsAttribute), true);
					if (attributes.Length > 0 && attributes[0] is XmlSerializeAsAttribute)
					{
						type = ((XmlSerializeAsAttribute)attributes[0]).SerializationType;
					}

					//write property
					if (target == null)
					{
						// With no instance, each property becomes an empty element carrying its
						// type and the null attribute.
						WriteNullProperty(writer, info);
					}
					else if (info.PropertyType == typeof(bool) ||
						info.PropertyType == typeof(DateTime) ||
						info.PropertyType == typeof(decimal) ||
						info.PropertyType == typeof(double) ||
						info.PropertyType == typeof(float) ||
						info.PropertyType == typeof(int) ||
						info.PropertyType == typeof(uint) ||
						info.PropertyType == typeof(long) ||
						info.PropertyType == typeof(ulong) ||
						info.PropertyType == typeof(short) ||
						info.PropertyType == typeof(byte) ||
						info.PropertyType == typeof(string) ||
						info.PropertyType == typeof(object))
					{
						// Scalar element: the type attribute holds the declared property type's
						// FullName, and the value is the text.
						writer.WriteStartElement(info.Name);
						try
						{
							object value = (info.GetValue(target, null));
							if (type == XmlSerializationTypeEnum.HashCode)
							{
								// In HashCode mode the text is the value's hash, while the type
								// attribute still names the declared type.
								value = value.GetHashCode();
							}
							writer.WriteStartAttribute(FiscalResource.PropertyTypeAttribute);
							writer.WriteValue(info.PropertyType.FullName);
							writer.WriteEndAttribute();
							// XmlWriter.WriteValue throws ArgumentNullException for a null value,
							// such as a null string property.
							writer.WriteValue(value);
						}
						catch (ArgumentNullException)
						{
							// The element then has only attributes, so it is written empty and
							// LoadProperties leaves that property unchanged.
							writer.WriteStartAttribute(FiscalResource.NullAttribute);
							writer.WriteValue(true);
							writer.WriteEndAttribute();
						}

						writer.WriteEndElement();
					}
					else if (info.PropertyType == typeof(Color))
					{
						//value types
						WriteColorProperty(writer, info, target, type);
					}
					else if (info.PropertyType == typeof(Font))
					{
						WriteFontProperty(writer, info, target, type);
					}
					else if (info.PropertyType.IsSubclassOf(typeof(System.Collections.CollectionBase)))
					{
						//list type
						WriteListProperty(writer, info, target, type);
					}
					else if (info.PropertyType.IsArray)
					{
						//array type
						WriteArrayProperty(writer, info, target, type);
					}
					else if (info.PropertyType.IsEnum)
					{
						// Structures such as Point, Size and Rectangle fall through to
						// WriteReferenceProperty. Point yields X and Y child elements, since its
						// read-only IsEmpty property is skipped.
						WriteEnumProperty(writer, info, target, type);
					}
					else
					{
						//other reference types
						WriteReferenceProperty(writer, info, target, type);
					}
				}
			}
		}

		private void WriteNullProperty(XmlTextWriter writer, PropertyInfo info)
		{
			writer.WriteStartElement(info.Name);
			writer.WriteStartAttribute(FiscalResource.PropertyTypeAttribute);
			writer.WriteValue(info.PropertyType.AssemblyQualifiedName);
			writer.WriteEndAttribute();
			writer.WriteStartAttribute(FiscalResource.NullAttribute);
			writer.WriteValue(true);
			writer.WriteEndAttribute();
			writer.WriteEndElement();
		}

		/// <summary>
		/// Writes the colour as text in A, R, G, B order, matching the FromArgb order that
		/// LoadTypedProperty uses.
		/// </summary>
		private void WriteColorProperty(XmlTextWriter writer, PropertyInfo info, object target, XmlSerializationTypeEnum type)
		{
			writer.WriteStartElement(info.Name);
			writer.WriteStartAttribute(FiscalResource.PropertyTypeAttribute);
			writer.WriteValue(info.PropertyType.FullName);
			writer.WriteEndAttribute();

			Color aColor = (Color)info.GetValue(target, null);
			object data = null;
			if (type == XmlSerializationTypeEnum.HashCode)
			{
				// HashCode mode writes the colour's hash instead of its components.
				data = (info.GetValue(target, null)).GetHashCode();
			}
			else if (type == XmlSerializationTypeEnum.PropertyValue)
			{
				data = aColor.A + FiscalResource.Space + aColor.R + FiscalResource.Space +
					aColor.G + FiscalResource.Space + aColor.B;
			}
			writer.WriteValue(data);
			writer.WriteEndElement();
		}

		private void WriteFontProperty(XmlTextWriter writer, PropertyInfo info, object target, XmlSerializationTypeEnum type)
		{
			writer.WriteStartElement(info.Name);
			writer.WriteStartAttribute(FiscalResource.PropertyTypeAttribute);
			writer.WriteValue(info.PropertyType.FullName);
			writer.WriteEndAttribute();

			// Child elements come in the order family, size, style, which LoadFontProperty reads
			// positionally; the style is written as its integer flags.
			if (type == XmlSerializationTypeEnum.PropertyValue)
			{
				Font aFont = (Font)info.GetValue(target, null);

				writer.WriteStartElement(FiscalResource.FontFamilyAttribute);
				writer.WriteValue(aFont.Name);
				writer.WriteEndElement();

				writer.WriteStartElement(FiscalResource.FontSizeAttribute);
				writer.WriteValue(aFont.Size);
				writer.WriteEndElement();

				writer.WriteStartElement(FiscalResource.FontStyleAttribute);
				writer.WriteValue((int)aFont.Style);
				writer.WriteEndElement();
			}
			else
			{
				writer.WriteValue((info.GetValue(target, null)).GetHashCode());
			}

			writer.WriteEndElement();
		}

		/// <summary>
		/// Each item becomes a child element named by its ToString(), with its type and a running
		/// index as serialization type. That index is how LoadProperties recognises list items.
		/// </summary>
		private void WriteListProperty(XmlTextWriter writer, PropertyInfo info, object target, XmlSerializationTypeEnum type)
		{
			CollectionBase aList = (System.Collections.CollectionBase)info.GetValue(target, null);

			writer.WriteStartElement(info.Name);
			writer.WriteStartAttribute(FiscalResource.PropertyTypeAttribute);
			// Types whose full name starts with FiscalDocumentTypeName get their bare full name;
			// all others get an assembly-qualified name that Type.GetType can resolve.
			if (info.PropertyType.FullName.StartsWith(FiscalResource.FiscalDocumentTypeName))
			{
				//write simple type name
				writer.WriteValue(info.PropertyType.FullName);
			}
			else
			{
				//write extended type name
				writer.WriteValue(info.PropertyType.AssemblyQualifiedName);
			}
			writer.WriteEndAttribute();

			if (type == XmlSerializationTypeEnum.PropertyValue)
			{
				int number = 0;
				foreach (object item in aList)
				{
					Type t = item.GetType();
					writer.WriteStartElement(item.ToString());
					writer.WriteStartAttribute(FiscalResource.PropertyTypeAttribute);
					if (t.FullName.StartsWith(FiscalResource.FiscalDocumentTypeName))
					{
						//write simple type name
						writer.WriteValue(t.FullName);
					}
					else
					{
						//write extended type name
						writer.WriteValue(t.AssemblyQualifiedName);
					}
					writer.WriteEndAttribute();
					writer.WriteStartAttribute(FiscalResource.SerializationTypeAttribute);
					writer.WriteValue(number);
					writer.WriteEndAttribute();

					// The item's own properties nest inside its element; the recursion writes the
					// same element layout for them.
					WriteProperties(writer, item, t.GetProperties(BindingFlags.Instance | BindingFlags.Public));
					writer.WriteEndElement();
					number++;
				}
			}
			else
			{
				writer.WriteValue((info.GetValue(target, null)).GetHashCode());
			}
			writer.WriteEndElement();
		}

		/// <summary>
		/// Items are written like list items. For a string array {"a","b"}, elements named "a" and
		/// "b" get indexes 0 and 1 and no children, since string has no writable properties.
		/// </summary>
		private void WriteArrayProperty(XmlTextWriter writer, PropertyInfo info, object target, XmlSerializationTypeEnum type)
		{
			writer.WriteStartElement(info.Name);
			writer.WriteStartAttribute(FiscalResource.PropertyTypeAttribute);
			if (info.PropertyType.FullName.StartsWith(FiscalResource.FiscalDocumentTypeName))
			{
				//write simple type name
				writer.WriteValue(info.PropertyType.FullName);
			}
			else
			{
				//write extended type name
				writer.WriteValue(info.PropertyType.AssemblyQualifiedName);
			}

			if (type == XmlSerializationTypeEnum.PropertyValue)
			{
				Array anArray = (Array)info.GetValue(target, null);

				// A null array leaves the element with only its type attribute.
				if (anArray != null)
				{
					int number = 0;
					foreach (object item in anArray)
					{
						Type t = item.GetType();
						writer.WriteStartElement(item.ToString());
						writer.WriteStartAttribute(FiscalResource.PropertyTypeAttribute);
						if (t.FullName.StartsWith(FiscalResource.FiscalDocumentTypeName))
						{
							//write simple type name
							writer.WriteValue(t.FullName);
						}
						else
						{
							//write extended type name
							writer.WriteValue(t.AssemblyQualifiedName);
						}
						writer.WriteEndAttribute();
						writer.WriteStartAttribute(FiscalResource.SerializationTypeAttribute);
						writer.WriteValue(number);
						writer.WriteEndAttribute();

						WriteProperties(writer, item, t.GetProperties(BindingFlags.Instance | BindingFlags.Public));
						writer.WriteEndElement();
						number++;
					}
				}
			}
			else
			{
				writer.WriteValue((info.GetValue(target, null)).GetHashCode());
			}

			writer.WriteEndElement();
		}

		private void WriteEnumProperty(XmlTextWriter writer, PropertyInfo info, object target, XmlSerializationTypeEnum type)
		{
			writer.WriteStartElement(info.Name);
			writer.WriteStartAttribute(FiscalResource.PropertyTypeAttribute);
			if (info.PropertyType.FullName.StartsWith(FiscalResource.FiscalDocumentTypeName))
			{
				//write simple type name
				writer.WriteValue(info.PropertyType.FullName);
			}
			else
			{
				//write extended type name
				writer.WriteValue(info.PropertyType.AssemblyQualifiedName);
			}
			writer.WriteEndAttribute();

			object value = null;
			if (type == XmlSerializationTypeEnum.PropertyValue)
			{
				// Unboxing to int requires the enum's underlying type to be int; any other
				// underlying type throws InvalidCastException.
				value = (int)info.GetValue(target, null);
			}
			else
			{
				value = (info.GetValue(target, null)).GetHashCode();
			}

			writer.WriteValue(value);
			writer.WriteEndElement();
		}

		private void WriteReferenceProperty(XmlTextWriter writer, PropertyInfo info, object target, XmlSerializationTypeEnum type)
		{
			object value = info.GetValue(target, null);

			writer.WriteStartElement(info.Name);
			writer.WriteStartAttribute(FiscalResource.PropertyTypeAttribute);
			// A null value records the declared type, while a non-null value records its runtime
			// type, so loading can create the actual subclass.
			if (value == null)
			{
				if (info.PropertyType.FullName.StartsWith(FiscalResource.FiscalDocumentTypeName))
				{
					//write simple type name
					writer.WriteValue(info.PropertyType.FullName);
				}
				else
				{
					//write extended type name
					writer.WriteValue(info.PropertyType.AssemblyQualifiedName);
				}
			}
			else
			{
				Type aType = value.GetType();
				if (aType.FullName.StartsWith(FiscalResource.FiscalDocumentTypeName))
				{
					//write simple type name
					writer.WriteValue(aType.FullName);
				}
				else
				{
					//write extended type name
					writer.WriteValue(aType.AssemblyQualifiedName);
				}
			}
			writer.WriteEndAttribute();

			//do not write null properties because we need their type in order
			//to instantiate them on deserialization
			if (value != null)
			{
				if (type == XmlSerializationTypeEnum.PropertyValue)
				{
					// Child elements are the value's own writable properties, which LoadProperties
					// reads back into a fresh instance.
					WriteProperties(writer, value, value.GetType().GetProperties(BindingFlags.Instance | BindingFlags.Public));
				}
				else if (type == XmlSerializationTypeEnum.HashCode)
				{
					writer.WriteValue((info.GetValue(target, null)).GetHashCode());
				}
			}

			writer.WriteEndElement();
		}

		#endregion
	}
}
