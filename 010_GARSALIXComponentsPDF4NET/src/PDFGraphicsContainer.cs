/*
 * Base for objects that own a COS stream with a /Resources dictionary. It supplies lookups that
 * reuse resources already present there rather than adding duplicates. The image, font,
 * graphics-state and generic lookups return the object passed in when nothing matches, so callers
 * use the result either way. GetColorSpace also registers new color spaces or patterns in the
 * container's own /Resources, creating /Resources, /ColorSpace or /Pattern as needed.
 */
using System;
using GARSALIX.Components.PDF4NET.Cos;
using GARSALIX.Components.PDF4NET.Graphics.ColorSpaces;

namespace GARSALIX.Components.PDF4NET
{
	public abstract class PDFGraphicsContainer
	{
		/// <summary>
		/// Declared as PDFObject, but RawGraphicsContainer casts it to PDFCosObject, so a non-COS
		/// object reads back as null.
		/// </summary>
		protected PDFObject rawGraphicsContainer;

		internal PDFGraphicsContainer(PDFCosObject rawGraphicsContainer)
		{
			this.rawGraphicsContainer = rawGraphicsContainer;
        }

		internal PDFCosObject RawGraphicsContainer
		{
			get { return rawGraphicsContainer as PDFCosObject; }
			set { rawGraphicsContainer = value; }
		}

		/// <summary>
		/// Looks in /XObject for an entry to use instead of img. It first looks for one with the
		/// same non-empty /Name. Otherwise it takes an /Image with the same non-empty /Src,
		/// provided neither that entry nor img carries /Mask or /SMask, so two unmasked images from
		/// one /Src share a single XObject.
		/// </summary>
		internal virtual PDFCosObject GetCacheImage(PDFDictionary resources, PDFCosObject img)
		{
			PDFCosObject result = img;

			if (resources != null)
			{
				PDFDictionary xObjs = resources.GetDictionary("/XObject", null);

				if (xObjs != null)
				{
					PDFCosObject xo;
					string n0;
					string n1;
					string t0;
					string s0;
					string s1;
					bool m0;
					bool m1;
					bool h0;
					bool h1;

					string[] keys = xObjs.Keys;
					foreach (string k in keys)
					{
						xo = xObjs.GetCosObject(k, null);

						n0 = xo.Dictionary.GetString("/Name", "");
						n1 = img.Dictionary.GetString("/Name", "");
						if (n0 == n1 && n0 != "")
						{
							result = xo;
							break;
						}
						else
						{

							t0 = xo.Dictionary.GetString("/Subtype", "");
							s0 = xo.Dictionary.GetString("/Src", "");

						m0 = (xo.Dictionary.GetObject("/Mask") != null);
						m1 = (xo.Dictionary.GetObject("/SMask") != null);

						s1 = img.Dictionary.GetString("/Src", "");

						h1 = (img.Dictionary.GetObject("/Mask") != null);
						h0 = (img.Dictionary.GetObject("/SMask") != null);

						if (t0 == "/Image" && (s0 == s1))
						{
							if (s0 != "")
							{
								if (!m0 && !m1 && !h0 && !h1)
								{
									result = xo;
									break;
								}
							}
						}
					}
				}
				}
			}
			return result;
		}

		/// <summary>
		/// A /Font entry matches when its /Subtype, /BaseFont and /Encoding strings all equal those
		/// of font. Missing entries compare as empty strings, so two fonts that both lack /Encoding
		/// still match. The matched font records the key it was found under as /ResName, unless it
		/// already has one.
		/// </summary>
		internal virtual PDFCosObject GetCacheFont(PDFDictionary xr, PDFCosObject font)
		{
			PDFCosObject result = font;

			if (xr != null)
			{
				PDFDictionary fonts = xr.GetDictionary("/Font", null);
				// When the resources have no /Font dictionary there is no font to reuse.
				if (fonts == null)
					return result;
				var keys = fonts.Keys;

				foreach (string k in keys)
				{
					PDFCosObject fo = fonts.GetCosObject(k, null);

					var fontSubType = fo.Dictionary.GetString("/Subtype", "");
					var newSubType = font.Dictionary.GetString("/Subtype", "");
					var fontName = fo.Dictionary.GetString("/BaseFont", "");
					var newName = font.Dictionary.GetString("/BaseFont", "");
					var fontEnc = fo.Dictionary.GetString("/Encoding", "");
					var newEnc = font.Dictionary.GetString("/Encoding", "");

					if (fontSubType == newSubType && fontName == newName && fontEnc == newEnc)
					{
						if (fo.Dictionary["/ResName"] == null)
							fo.Dictionary.SetName("/ResName", k);
						result = fo;
						break;
					}
				}
			}
			return result;
		}

		/// <summary>
		/// Device RGB, CMYK and Gray need no resource entry and are returned as they are, with
		/// csName null. Other spaces are added to /ColorSpace under their own Name unless an
		/// existing entry logically matches, in which case that entry and its key come back through
		/// the result and csName.
		/// </summary>
		internal virtual PDFObject GetColorSpace(PDFColorSpace colorSpace, out string csName)
		{
			csName = null;
			if (colorSpace.Type == PDFColorSpaceType.DeviceRGB ||
				colorSpace.Type == PDFColorSpaceType.DeviceCMYK ||
				colorSpace.Type == PDFColorSpaceType.DeviceGray)
			{
				return colorSpace.RawColorSpace;
			}

			var resources = this.RawGraphicsContainer.Dictionary.GetDictionary("/Resources", null);
			if (resources == null)
			{
				resources = new PDFDictionary();
				this.RawGraphicsContainer.Dictionary.SetDictionary("/Resources", resources);
			}

			PDFObject result = null;

			//	Check whether the color space already exists on the page resources
			if (colorSpace.Type != PDFColorSpaceType.Pattern)
			{
				var csDictionary = resources.GetDictionary("/ColorSpace", null);
				if (csDictionary == null)
				{
					csDictionary = new PDFDictionary();
					resources.SetDictionary("/ColorSpace", csDictionary);
				}

				// When the Name is already in use, the space is returned at once and csName stays
				// null.
				if (csDictionary.GetObject(colorSpace.Name) != null)
					return colorSpace.RawColorSpace;

				//	Now scan the existing color space arrays to see if we have a logical match
				var csKeys = csDictionary.Keys;
				// The default result is the space's own array, and it stays that way when no
				// existing entry matches.
				result = colorSpace.RawColorSpace as PDFArray;

				foreach (string k in csKeys)
				{
					var a = csDictionary.GetArray(k, null);
					if (a.IsLogicalMatch(colorSpace.RawColorSpace))
					{
						result = a;
						csName = k;
						break;
					}
				}

				// A null csName means no match was found, so the space is registered under its own
				// name.
				if (csName == null)
					csDictionary.SetObject(colorSpace.Name, colorSpace.RawColorSpace);
			}
			else
			{
				result = colorSpace.RawColorSpace;
				var patternDictionary = resources.GetDictionary("/Pattern", null);
				if (patternDictionary == null)
				{
					patternDictionary = new PDFDictionary();
					resources.SetDictionary("/Pattern", patternDictionary);
				}

				//	If the pattern already exists on the page resources then do not process it any further.
				if (patternDictionary.GetObject(colorSpace.Name) != null)
					return colorSpace.RawColorSpace;

				// Patterns are stored under the pattern's name, while the early exit above checks
				// the color space's Name.
				patternDictionary.SetObject(((PDFPatternColorSpace)colorSpace).Pattern.Name, colorSpace.RawColorSpace);
			}

			return result;
		}

		/// <summary>
		/// Unlike the other lookups, this one uses the graphics state's /Name directly as a key
		/// into /ExtGState. A state without /Name is never replaced.
		/// </summary>
		internal virtual PDFCosObject GetCacheGS(PDFDictionary xr, PDFCosObject gs)
		{
			PDFCosObject result = gs;
			if (xr != null)
			{
				PDFDictionary gss = xr.GetDictionary("/ExtGState", null);
				if (gss != null)
				{
					string n = gs.Dictionary.GetString("/Name", "");
					if (n != "")
					{
						if (gss.GetObject(n) != null)
						{
							result = gss.GetCosObject(n, null);
						}
					}
				}
			}

			return result;
		}


		/// <summary>
		/// Finds in a resource category an object equal to resourceKey; gives resourceKey itself
		/// when there is none.
		/// </summary>
		internal virtual PDFCosObject FindResource(PDFDictionary resourceCategory, PDFCosObject resourceKey)
		{
			if (resourceCategory != null)
				foreach (string key in resourceCategory.Keys)
				{
					// Entries that do not read as COS objects are skipped. Reference equality is
					// tried before the logical comparison.
					PDFCosObject resource = resourceCategory.GetCosObject(key, null);
					if (resource != null && (resource == resourceKey || resource.IsLogicalMatch(resourceKey)))
						return resource;
				}
			return resourceKey;
		}

		/// <summary>
		/// Finds in a resource category an object with the same /Name as resourceKey; gives
		/// resourceKey itself when there is none.
		/// </summary>
		internal virtual PDFCosObject FindNamedResource(PDFDictionary resourceCategory, PDFCosObject resourceKey)
		{
			// A resourceKey without /Name is returned unchanged without scanning.
			string name = resourceKey.Dictionary.GetString("/Name", "");
			if (resourceCategory != null && name != "")
				foreach (string key in resourceCategory.Keys)
				{
					PDFCosObject resource = resourceCategory.GetCosObject(key, null);
					if (resource != null && resource.Dictionary.GetString("/Name", "") == name)
						return resource;
				}
			return resourceKey;
		}

		/// <summary>
		/// Maps a rectangle given from the top-left corner to PDF space [llx lly urx ury].
		/// </summary>
		internal virtual double[] TransformPoint(double x, double y, double width, double height)
		{
			// Passes the coordinates through: x 10, y 20, width 30 and height 40 give [10 20 40
			// 60].
			return new double[] { x, y, x + width, y + height };
		}
	}
}
