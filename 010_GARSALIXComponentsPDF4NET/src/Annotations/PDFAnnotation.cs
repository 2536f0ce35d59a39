/*
 * Wraps a PDF annotation dictionary held in a COS object and exposes its entries as typed
 * properties that read and write that dictionary directly, so most state lives in the dictionary
 * itself. A new annotation starts with a type, a print flag, a modification date, a GUID unique
 * name and a zero-size /Rect. An annotation loaded from a document instead has its /Rect
 * normalized, and its existing normal appearance is adopted by Initialize. Geometry set in display
 * space goes through the owning page into /Rect, which then resizes the appearance through
 * SetSize. Rotation and color changes rebuild a standard appearance through InitializeAppearance,
 * and PrepareForSaving fills in a missing appearance and visits the appearance resources before
 * output.
 */
using System;
using System.Drawing;
using GARSALIX.Components.PDF4NET;
using GARSALIX.Components.PDF4NET.Cos;
using GARSALIX.Components.PDF4NET.Actions;
using GARSALIX.Components.PDF4NET.Graphics;
using PdfInternals;

namespace GARSALIX.Components.PDF4NET.Annotations
{
	/// <summary>
	///   The PDFAnnotation is the base class for all of the other annotation classes.
	/// </summary>
	public class PDFAnnotation
	{
		// Fields
		protected PDFAnnotationType annotationType;

		/// <summary>
		/// COS object whose dictionary is the annotation dictionary that most properties read and
		/// write through RawAnnotation.
		/// </summary>
		private PDFCosObject m_annotation;
		/// <summary>
		/// Cached action objects returned by the getters. The setters also store or remove them
		/// under /AA, but these private fields are never filled from /AA when an existing
		/// annotation is loaded.
		/// </summary>
		private PDFAction m_mouseEnter;
		private PDFAction m_mouseLeave;
		private PDFAction m_mouseDown;
		private PDFAction m_mouseUp;
		private PDFAction m_pageOpen;
		private PDFAction m_pageClose;
		private PDFAction m_pageShow;
		private PDFAction m_pageHide;
		/// <summary>
		/// Owning page. While it is null, geometry is kept only in the rectangle field, because
		/// converting between display space and /Rect needs the page.
		/// </summary>
		protected PDFPage page;
		/// <summary>
		/// Display-space rectangle remembered so the Page setter can replay it through
		/// DisplayRectangle into /Rect once a page is attached.
		/// </summary>
		private DisplayRectangle rectangle;
		protected PDFAnnotationAppearance appearance;
		/// <summary>
		/// Stays true while the appearance is the generated standard one. Assigning a custom
		/// Appearance clears it, so that InitializeAppearance leaves that appearance alone.
		/// </summary>
		protected bool isStandardAppearance = true;

		// Constructor protected as it is only intended to be created by derived classes.
		protected PDFAnnotation()
		{
			m_annotation = new PDFCosObject();
			// These entries seed every new annotation. The zero-size /Rect is overwritten later by
			// the geometry setters.
			RawAnnotation.SetName("/Type", "/Annot");
			RawAnnotation.SetInteger("/F", (int)PDFAnnotationFlags.Print);
			RawAnnotation.SetDate("/M", DateTime.Now);
			RawAnnotation.SetString("/NM", Guid.NewGuid().ToString("D"));
			RawAnnotation.SetArray("/Rect", new PDFArray(new double[] { 0, 0, 0, 0 }));
			this.annotationType = PDFAnnotationType.Unknown;
			this.CreationDate = DateTime.Now;
		}

		/// <summary>
		/// Wraps an annotation read from an existing document. /Rect is normalized first so that
		/// widths and heights computed from it are not negative. Initialize is virtual, so a
		/// derived override runs here, before the derived constructor body.
		/// </summary>
		internal PDFAnnotation(PDFCosObject rawAnnotation)
		{
			m_annotation = rawAnnotation;
			this.annotationType = PDFAnnotationType.Unknown;
			this.NormalizeRect();
			this.Initialize();
		}

		public PDFAnnotationType Type => this.annotationType;

		internal PDFCosObject AnnotationObject
		{
			get { return m_annotation; }
			set { m_annotation = value; }
		}
		internal PDFDictionary RawAnnotation => this.m_annotation.Dictionary;

		/// <summary>
		/// Size of the annotation in its own unrotated frame, anchored at the origin. For 90 or 270
		/// degrees, width and height swap: a /Rect 100 wide and 40 high rotated 90 degrees gives a
		/// 40 x 100 logical rectangle.
		/// </summary>
		internal PDFRectangle LogicalRectangle
		{
			get
			{
				var rect = new PDFRectangle(0, 0, this.PDFRectangle.Width, this.PDFRectangle.Height);
				var rotation = this.Rotation;
				if (rotation == PDFRotationMode.Rotate90Degrees ||
					rotation == PDFRotationMode.Rotate270Degrees)
				{
					rect.Width  = this.PDFRectangle.Height;
					rect.Height = this.PDFRectangle.Width;
				}
				return rect;
			}
		}


		/// <summary>
		/// Each event action maps to its own /AA key: /E enter, /X exit, /D down, /U up, /PO and
		/// /PC page open and close, /PV and /PI page visible and invisible. Assigning null removes
		/// the key through SetAction.
		/// </summary>
		public PDFAction MouseEnter
		{
			get { return m_mouseEnter; }
			set
			{
				m_mouseEnter = value;
				SetAction("/E", m_mouseEnter);
			}
		}



		public PDFAction MouseLeave
		{
			get { return m_mouseLeave; }
			set
			{
				m_mouseLeave = value;
				SetAction("/X", m_mouseLeave);
			}
		}



		public PDFAction MouseDown
		{
			get { return m_mouseDown; }
			set
			{
				m_mouseDown = value;
				SetAction("/D", m_mouseDown);
			}
		}



		public PDFAction MouseUp
		{
			get { return m_mouseUp; }
			set
			{
				m_mouseUp = value;
				SetAction("/U", m_mouseUp);
			}
		}

		public PDFAction PageOpen
		{
			get { return m_pageOpen; }
			set
			{
				m_pageOpen = value;
				SetAction("/PO", m_pageOpen);
			}
		}

		public PDFAction PageClose
		{
			get { return m_pageClose; }
			set
			{
				m_pageClose = value;
				SetAction("/PC", m_pageClose);
			}
		}

		public PDFAction PageShow
		{
			get { return m_pageShow; }
			set
			{
				m_pageShow = value;
				SetAction("/PV", m_pageShow);
			}
		}

		public PDFAction PageHide
		{
			get { return m_pageHide; }
			set
			{
				m_pageHide = value;
				SetAction("/PI", m_pageHide);
			}
		}

		// Properties

		public PDFDictionary Dictionary => RawAnnotation;

		public PDFPage Page
		{
			get { return page; }
			internal set
			{
				page = value;
				// Attaching to a page replays a rectangle that was set earlier in display space,
				// since only now can it be converted into /Rect. The annotation also inherits the
				// page rotation when it has none of its own.
				if (page != null)
				{
					if (this.rectangle != null)
						this.DisplayRectangle = rectangle;

					if (this.Rotation == PDFRotationMode.NotSpecified &&
						this.page.Rotation != PDFRotationMode.NotSpecified)
						this.Rotation = page.Rotation;
				}
			}
		}

		public virtual PDFRotationMode Rotation
		{
			get
			{
				// A missing /Rotate reads as 0 before the cast. -90 is the only alternate value
				// mapped, and it becomes 270 degrees.
				var iRot = this.RawAnnotation.GetInteger("/Rotate", 0);
				if (iRot == -90)
					return PDFRotationMode.Rotate270Degrees;

				return (PDFRotationMode)iRot;
			}
			set
			{
				// Unchanged values are skipped, which avoids rebuilding the appearance. Otherwise
				// the appearance is rotated first and then regenerated, and a custom appearance is
				// not regenerated.
				if (value != this.Rotation)
				{
					this.RawAnnotation.SetInteger("/Rotate", (int)value);
					if (this.appearance != null)
						this.appearance.Rotation = value;
					this.InitializeAppearance();
				}
			}
		}

		public virtual string Contents
		{
			get { return RawAnnotation.GetString("/Contents", ""); }
			set
			{
				if (value != this.Contents)
					RawAnnotation.SetString("/Contents", value);
			}
		}

		public DateTime CreationDate
		{
			get
			{
				// An absent entry passes an empty string to ParsePdfDate.
				var d = RawAnnotation.GetString("/CreationDate", "");
				return CommonMethods.ParsePdfDate(d);
			}
			set
			{
				if (value != this.CreationDate)
					RawAnnotation.SetDate("/CreationDate", value);
			}
		}

		public DateTime ModifiedDate
		{
			get
			{
				var d = RawAnnotation.GetString("/M", "");
				return CommonMethods.ParsePdfDate(d);
			}
			set
			{
				if (value != this.ModifiedDate)
					RawAnnotation.SetDate("/M", value);
			}
		}

        /// <summary>
        /// Gets or sets a PDFAnnotationFlags value for the annotation.
        /// </summary>
		public PDFAnnotationFlags Flags
		{
			// A missing /F reads as 0, meaning no flag bits are set.
			get { return (PDFAnnotationFlags)RawAnnotation.GetInteger("/F", 0); }
			set
			{
				if (value != this.Flags)
					RawAnnotation.SetInteger("/F", (int)value);
			}
		}

		public PDFDeviceColor Color
		{
            get
            {
                // FromColorComponents receives null when /C is absent.
                var cArray = RawAnnotation.GetArray("/C", null);
                return PDFDeviceColor.FromColorComponents(cArray);
            }
			set
			{
				// Unchanged colors return early so no appearance rebuild happens. A null color
				// removes /C, and either change regenerates a standard appearance.
				if (this.Color != value)
				{
					if (value != null)
					{
						var c = value.ToColorComponents();
						this.RawAnnotation.SetArray("/C", new PDFArray(c));
					}
					else
					{
						this.RawAnnotation.Remove("/C");
					}
                    this.InitializeAppearance();
                }
			}
		}

		public virtual PDFRectangle PDFRectangle
		{
			get
			{
				PDFRectangle rectangle = null;

				// Returns null when /Rect is absent, and the members that use .Width or .Height on
				// the result rely on /Rect being present.
				var array = this.RawAnnotation.GetArray("/Rect", null);
				if (array != null)
					rectangle = new PDFRectangle(array);

				return rectangle;
			}
			set
			{
				if (value == null)
					throw new ArgumentNullException("PDFRectangle", "The annotation rectangle cannot be null.");

				//	The annotation rect value must be normalized.
				if (value.LLX > value.URX)
				{
					var tmp = value.LLX;
					value.LLX = value.URX;
					value.URX = tmp;
				}
				if (value.LLY > value.URY)
				{
					var tmp = value.LLY;
					value.LLY = value.URY;
					value.URY = tmp;
				}
				RawAnnotation.SetArray("/Rect", value.RawRectangle);
				// Pushes the size just stored in /Rect into the appearance. The base SetSize reads
				// /Rect itself rather than its arguments.
				this.SetSize(this.PDFRectangle.Width, this.PDFRectangle.Height);
			}
		}

		public RectangleF Rectangle
		{
			get
			{
				// Returns an empty RectangleF when there is neither a page nor a stored display
				// rectangle.
				var r = this.DisplayRectangle;
				if (r != null)
					return r.ToRectangleF();

				return new RectangleF();
			}
			set
			{
				this.DisplayRectangle = new DisplayRectangle(value);
			}
		}

		public DisplayRectangle DisplayRectangle
		{
			get
			{
				// Without a page, only the stored value is available. With a page, the value is
				// recomputed from /Rect on every read, so it follows later /Rect changes.
				if (this.page == null)
					return rectangle;
				return PdfLayout.PageGeometry.ToDisplayRectangle(this.PDFRectangle, this.Page);
			}
			set
			{
				// The value is kept even when a page exists, so that reassigning Page can replay
				// it.
				rectangle = value;
				if (this.page != null)
					this.PDFRectangle = PdfLayout.PageGeometry.ToPdfRectangle(value, this.page);
			}
		}


		public virtual PDFAnnotationAppearance Appearance
		{
			get { return appearance; }
			set
			{
				// A non-null appearance becomes the only entry, /N, of a brand-new /AP dictionary,
				// which drops any earlier /D or /R entries, and it is marked as custom.
				// InitializeAppearance restores the standard flag after assigning through this
				// setter.
				if (appearance != value)
				{
					this.appearance = value;
					if (this.appearance != null)
					{
						var apDict = new PDFDictionary();
						apDict.SetObject("/N", this.appearance.RawGraphicsContainer);
						RawAnnotation.SetDictionary("/AP", apDict);
						this.isStandardAppearance = false;
					}
					else
					{
						RawAnnotation.Remove("/AP");
					}
				}
			}
		}

		/// <summary>
		/// /AP /N may be a single stream or a dictionary of states. When /AS names a state, that
		/// state's stream is returned, or null if /N has no such key. With no /AP, the result is
		/// null.
		/// </summary>
		internal virtual PDFCosObject GetNormalAppearanceStream()
		{
			PDFCosObject normalAP = null;
			var apDict = this.RawAnnotation.GetDictionary("/AP", null);
			if (apDict != null)
			{
				PDFDictionary dictN = null;
				normalAP = apDict.GetCosObject("/N", null);
				if (normalAP == null)
				{
					dictN = apDict.GetDictionary("/N", null);
				}
				else
				{
					dictN = normalAP.Dictionary;
				}
				var asName = RawAnnotation.GetString("/AS", "");
				if (asName != "" && dictN != null)
				{
					normalAP = dictN.GetCosObject(asName, null);
				}
			}
			return normalAP;
		}

		/// <summary>
		/// Rotates a point about a center by the given degrees. The bearing is measured from the
		/// direction of decreasing y toward increasing x, and the quadrant branches turn Atan into
		/// a full 0 to 2PI angle. For example, center (0,0), point (0,-10) and 90 degrees give
		/// bearing 0 and radius 10, so x = 10·sin 90° = 10 and y = -10·cos 90° ≈ 0, which yields
		/// (10, 0).
		/// </summary>
		internal PDFPoint GetPointForRotatedAnnotation(double centerX, double centerY, double pointX, double pointY, int degrees)
		{
			double angle = 0;
			if (pointX - centerX != 0)
			{
				if (pointX > centerX && pointY < centerY)
				{
					angle = (Math.Atan((pointX - centerX) / (centerY - pointY)));
				}
				if (pointX > centerX && pointY >= centerY)
				{
					angle = Math.PI - (Math.Atan((pointX - centerX) / (pointY - centerY)));
				}
				if (pointX < centerX && pointY >= centerY)
				{
					angle = (Math.PI + (Math.Atan((centerX - pointX) / (pointY - centerY))));
				}
				if (pointX < centerX && pointY < centerY)
				{
					angle = ((2 * Math.PI) - Math.Atan((centerX - pointX) / (centerY - pointY)));
				}
			}
			else
			{
				// On the vertical line through the center, the bearing is PI toward larger y and 0
				// otherwise. A point equal to the center has radius 0 and comes back as the
				// center.
				if (pointY >= centerY)
					angle = Math.PI;
				else
					angle = 0;
			}
			var r = Math.Sqrt((pointX - centerX) * (pointX - centerX) + (centerY - pointY) * (centerY - pointY));
			double x = centerX + r * Math.Sin(angle + ((degrees) * Math.PI / 180));
			double y = centerY - r * Math.Cos(angle + ((degrees) * Math.PI / 180));
			return new PDFPoint(x, y);
		}

		/// <summary>
		/// Hook for derived types; the base implementation does nothing.
		/// </summary>
		internal virtual void InitializeAppearanceStream(double[] matrix, double[] boundingBox, PDFRotationMode rotation, int degrees)
		{
		}

		/// <summary>
		/// Regenerates the appearance only when none exists or the current one is standard, so a
		/// user-assigned appearance survives rotation and color changes. If StandardAppearance.Find
		/// returns nothing, an empty appearance is used instead.
		/// </summary>
		internal virtual void InitializeAppearance()
		{
			if ((this.Appearance == null) || this.isStandardAppearance)
			{
				var ap = StandardAppearance.Find(this.RawAnnotation, null);

				var a = (ap != null) ? new PDFAnnotationAppearance(ap) : new PDFAnnotationAppearance();
				this.Appearance = a;
				// The Appearance setter has just cleared this flag, so it is set back to mark the
				// generated appearance as standard.
				this.isStandardAppearance = true;

				var apDict = RawAnnotation.GetDictionary("/AP", null);
				if (apDict != null)
					apDict.Remove("/D");
			}
		}

		/// <summary>
		/// The base implementation copies the current /Rect size into the appearance and ignores
		/// its arguments.
		/// </summary>
		internal virtual void SetSize(double oldWidth, double oldHeight)
		{
			if (this.appearance != null)
			{
				appearance.Width = this.PDFRectangle.Width;
				appearance.Height = this.PDFRectangle.Height;
			}
		}


		// Initialization
		internal virtual void Initialize()
		{
			// Adopts an existing /AP /N as the appearance by assigning the field directly, so
			// isStandardAppearance keeps its default of true and later rotation or color changes
			// regenerate it. Modified is cleared so the loaded stream does not count as changed.
			var ap = RawAnnotation.GetDictionary("/AP", null);
			if (ap != null)
			{
				var n = ap.GetCosObject("/N", null);
				if (n != null)
				{
					this.appearance = new PDFAnnotationAppearance(n);
					this.appearance.RawGraphicsContainer.Modified = false;
				}
			}
		}

		// Adds an annotation action to the annotation dictionary.
		internal void SetAction(string key, PDFAction action)
		{
			// Creates /AA on first use and removes it again once its last entry is gone, so an
			// annotation without actions carries no empty /AA.
			if (action != null)
			{
				var aa = RawAnnotation.GetDictionary("/AA", null);
				if (aa == null)
				{
					aa = new PDFDictionary();
					RawAnnotation.SetDictionary("/AA", aa);
				}
				aa.SetDictionary(key, action.Dictionary);
			}
			else
			{
				var aa = RawAnnotation.GetDictionary("/AA", null);
				if (aa != null)
				{
					aa.Remove(key);
					if (aa.Count == 0)
						RawAnnotation.Remove("/AA");
				}
			}
		}


		//	Scans every appearance dictionary of the annotation.
		internal void VisitAppearanceStreams()
		{
			// Each /AP entry that reads as a dictionary is passed on; other entries are skipped.
			var apDict = RawAnnotation.GetDictionary("/AP", null);
			if (apDict != null)
			{
				var keys = apDict.Keys;
				for (int i = 0; i < keys.Length; i++)
				{
					var d = apDict.GetDictionary(keys[i], null);
					if (d != null)
						this.VisitAppearanceDictionary(d);
				}
			}
        }


		//	Returns the transformation matrix for the annotation rotation.
		internal PDFArray RotationMatrix()
		{
			// Starts from the identity matrix. For 90, 180 and 270 degrees it rotates and then
			// translates by the /Rect width or height. For 90 degrees with width 100, (0,0) maps
			// to (100,0) and (0,1) maps to (99,0).
			PDFArray a = new PDFArray(new double[] { 1, 0, 0, 1, 0, 0 });
			var rotation = this.Rotation;
			switch (rotation)
			{
				case PDFRotationMode.Rotate90Degrees:
					a = new PDFArray(new double[] { 0, 1, -1, 0, this.PDFRectangle.Width, 0 });
					break;

				case PDFRotationMode.Rotate180Degrees:
					a = new PDFArray(new double[] { -1, 0, 0, -1, this.PDFRectangle.Width, this.PDFRectangle.Height });
					break;

				case PDFRotationMode.Rotate270Degrees:
					a = new PDFArray(new double[] { 0, -1, 1, 0, 0, this.PDFRectangle.Height });
					break;
			}

			return a;
		}


		/// <summary>
		/// Prepares the annotation for saving: a missing appearance gets the standard one, and the
		/// appearance streams' resources are visited.
		/// </summary>
		internal virtual void PrepareForSaving()
		{
			if (this.Appearance == null)
				this.InitializeAppearance();
			// Runs on every save, including for appearances supplied by the caller or loaded from
			// the file.
			this.VisitAppearanceStreams();
		}

		//	Scans the supplied appearance dictionary.
		private void VisitAppearanceDictionary(PDFDictionary apDict)
		{
			// A /Subtype of /Form marks a single stream dictionary. Anything else is treated as a
			// state dictionary, and only its direct sub-dictionaries have their /Resources
			// handled.
			var k = apDict.GetString("/Subtype", "");
			if (k == "/Form")
			{
				var resources = apDict.GetDictionary("/Resources", null);
				if (resources != null)
					resources.AsFlatDictionary();
			}
			else   //	It must be a group of appearance streams.
			{
				var keys = apDict.Keys;
				for (int i = 0; i < keys.Length; i++)
				{
					var d = apDict.GetDictionary(keys[i], null);
					if (d != null)
					{
						var resources = d.GetDictionary("/Resources", null);
						if (resources != null)
							resources.AsFlatDictionary();
					}
				}
			}
		}

		//	Makes sure that the rectangle is normalized.
		private void NormalizeRect()
		{
			var rect = RawAnnotation.GetArray("/Rect", null);
			if (rect != null)
			{
				// Same corner swap as the PDFRectangle setter, but done in place on the loaded
				// array without touching the appearance. The array must hold at least four
				// numbers.
				var dd = rect.ToDoubleArray();
				if (dd[0] > dd[2])
				{
					rect[0] = new PDFNumber(dd[2]);
					rect[2] = new PDFNumber(dd[0]);
				}
				if (dd[1] > dd[3])
				{
					rect[1] = new PDFNumber(dd[3]);
					rect[3] = new PDFNumber(dd[1]);
				}
			}
		}
	}
}
