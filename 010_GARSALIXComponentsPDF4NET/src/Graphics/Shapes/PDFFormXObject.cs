/*
 * Creates or wraps a PDF form XObject and points its canvas at the same COS stream, so drawing on
 * Canvas writes into the form. A new form gets a 1x1 /BBox, a /ProcSet resource list, an empty
 * memory stream and a GUID-based /Name. A wrapped form keeps its stream and /BBox but is also
 * given a fresh /Name. /Src is set to "XO:" plus that name, and Width and Height read and write
 * /BBox, with each write copied to the canvas bounding rectangle.
 */
using System;
using System.IO;
using GARSALIX.Components.PDF4NET;
using GARSALIX.Components.PDF4NET.Cos;

namespace GARSALIX.Components.PDF4NET.Graphics.Shapes
{
	public class PDFFormXObject : PDFGraphicsContainer
	{
		#region Fields (1)

		private PDFBasicCanvas m_canvas;

		#endregion Fields

		#region Constructors (2)

		public PDFFormXObject()
			: base(new PDFCosObject())
		{
			var uid = Guid.NewGuid();

			// Creates a "unique" id for the XObject
			var uidWO = uid.ToString("N").ToUpper(); // Creates an Id Without the dashes

			RawGraphicsContainer.Dictionary.SetName("/Type", "/XObject");
			RawGraphicsContainer.Dictionary.SetName("/Subtype", "/Form");
			RawGraphicsContainer.Dictionary.SetName("/Name", "/Form_" + uidWO);
			var bbox = new PDFArray(new double[] { 0, 0, 1, 1 });
			RawGraphicsContainer.Dictionary.SetArray("/BBox", bbox);

			PDFArray procset = new PDFArray();
			procset.Add(new PDFName("/PDF"));
			procset.Add(new PDFName("/Text"));
			procset.Add(new PDFName("/ImageB"));
			procset.Add(new PDFName("/ImageC"));

			PDFDictionary resources = new PDFDictionary();
			resources["/ProcSet"] = procset;
			RawGraphicsContainer.Dictionary["/Resources"] = resources;

			// Must follow the /Name assignment because the key is built from Name.
			CacheKey = "XO:" + Name;
			m_canvas = new PDFBasicCanvas(this);

			//	At this moment we do not allow setting of the PDFBasicCanvas.RawContent property, therefore we
			//	need to manually reparent the raw content to our form xobject.
			m_canvas.RawStream = RawGraphicsContainer;
			// A new form starts with empty content.
			m_canvas.RawStream.InternalStream = new MemoryStream();
		}

		internal PDFFormXObject(PDFCosObject rawFormXObject)
			: base(rawFormXObject)
		{
			// Even a loaded form is renamed, so each wrapper gets its own name and cache key.
			var uidWO = Guid.NewGuid().ToString("N").ToUpper(); // Creates an Id Without the dashes

			RawGraphicsContainer.Dictionary.SetName("/Subtype", "/Form");
			RawGraphicsContainer.Dictionary.SetName("/Name", "/Form_" + uidWO);

			CacheKey = "XO:" + Name;

			//	At this moment we do not allow setting of the PDFBasicCanvas.RawContent property, therefore we
			//	need to manually reparent the raw content to our form xobject.
			m_canvas = new PDFBasicCanvas(this);

			m_canvas.RawStream = RawGraphicsContainer;
		}

		#endregion Constructors

		#region Properties (5)

		internal string CacheKey
		{
			get { return RawGraphicsContainer.Dictionary.GetString("/Src", ""); }
			set { RawGraphicsContainer.Dictionary.SetString("/Src", value); }
		}

		internal string Name { get { return RawGraphicsContainer.Dictionary.GetString("/Name", ""); } }

		public double Width
		{
			get
			{
				// The width is /BBox urx minus llx, and the setter moves urx while keeping llx.
				// Setting 200 on [0 0 1 1] gives [0 0 200 1]. The value must be positive.
				var bbox = RawGraphicsContainer.Dictionary.GetObject("/BBox") as PDFArray;
				var x0 = bbox.GetDouble(0);
				var x1 = bbox.GetDouble(2);

				return x1 - x0;
			}
			set
			{
				if (value <= 0)
					throw new ArgumentOutOfRangeException("Width", "Width cannt be less than zero.");

				var bbox = RawGraphicsContainer.Dictionary.GetObject("/BBox") as PDFArray;
				var x0 = bbox.GetDouble(0);
				bbox[2] = new PDFNumber(x0 + value);
				this.m_canvas.BoundingRectangle = bbox.ToDoubleArray();
			}
		}

		public double Height
		{
			get
			{
				// The same rule applies on the vertical axis, using lly and ury.
				var bbox = RawGraphicsContainer.Dictionary.GetObject("/BBox") as PDFArray;
				var y0 = bbox.GetDouble(1);
				var y1 = bbox.GetDouble(3);

				return y1 - y0;
			}
			set
			{
				if (value <= 0)
					throw new ArgumentOutOfRangeException("Height", "Height cannt be less than zero.");

				var bbox = RawGraphicsContainer.Dictionary.GetObject("/BBox") as PDFArray;
				var y0 = bbox.GetDouble(1);
				bbox[3] = new PDFNumber(y0 + value);
				this.m_canvas.BoundingRectangle = bbox.ToDoubleArray();
			}
		}

		public PDFBasicCanvas Canvas { get { return m_canvas; } }

		#endregion Properties

		#region Methods (1)

		/// <summary>
		/// Returns [llx lly urx ury] for placing the form. x is offset by the /BBox origin, y is
		/// flipped using the form's height, and the extent is the /BBox size. For /BBox [0 0 100
		/// 50], x 10, y 5 and height 50: yy = 50 - 50 - 5 + 0 = -5, giving [10 -5 110 45].
		/// </summary>
		internal double[] GetDrawingSize(double x, double y, double width, double height)
		{
			double xx = 0;
			double yy = 0;
			double ww = 0;
			double hh = 0;

			double[] bbox = RawGraphicsContainer.Dictionary.GetArray("/BBox", null).ToDoubleArray();

			xx = bbox[0] + x;
			yy = Height - height - y + bbox[1];
			ww = xx + Width;
			hh = yy + Height;

			return new double[] { xx, yy, ww, hh };
		}

		#endregion Methods
	}
}
