using System.Collections.ObjectModel;

namespace GARSALIX.Components.PDF4NET
{
	/// <summary>
	/// Base of the library's collections: a list of items that knows the object it belongs to.
	/// The derived collections override InsertItem, SetItem, RemoveItem and ClearItems to keep the
	/// PDF arrays behind them in step.
	/// </summary>
	public class PDFCollection<T, TParent> : Collection<T>
	{
		private TParent parent;

		internal PDFCollection(TParent parent)
		{
			this.parent = parent;
		}

		/// <summary>
		/// Gets the object the collection belongs to.
		/// </summary>
		internal TParent Parent
		{
			get { return parent; }
			set { parent = value; }
		}
	}

	/// <summary>
	/// PDF versions a document can declare.
	/// </summary>
	public enum PDFVersion
	{
		Unknown, Version10, Version11, Version12, Version13, Version14, Version15, Version16, Version17
	}

	/// <summary>
	/// The keys of the document information dictionary that are not among the standard ones.
	/// </summary>
	public class PDFCustomProperties
	{
		private Cos.PDFDictionary info;
		private string[] standardKeys;

		internal PDFCustomProperties(Cos.PDFDictionary info, string[] standardKeys)
		{
			this.info = info;
			this.standardKeys = standardKeys;
		}

		/// <summary>
		/// Gets or sets a custom property; the key is given without the leading slash. A null value
		/// removes the property.
		/// </summary>
		public string this[string key]
		{
			get { return info.GetString("/" + key, null); }
			set
			{
				if (System.Array.IndexOf(standardKeys, "/" + key) >= 0 || System.Array.IndexOf(standardKeys, key) >= 0)
					throw new System.ArgumentException("A standard property cannot be set as a custom property.", "key");
				if (value == null)
					info.Remove("/" + key);
				else
					info.SetString("/" + key, value);
			}
		}

		/// <summary>
		/// Gets the names of the custom properties.
		/// </summary>
		public string[] Keys
		{
			get
			{
				System.Collections.Generic.List<string> keys = new System.Collections.Generic.List<string>();
				foreach (string key in info.Keys)
					if (System.Array.IndexOf(standardKeys, key) < 0 && System.Array.IndexOf(standardKeys, key.Substring(1)) < 0)
						keys.Add(key.Substring(1));
				return keys.ToArray();
			}
		}
	}
}
