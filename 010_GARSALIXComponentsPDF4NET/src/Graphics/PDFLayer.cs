using System;
using System.Collections.Generic;
using System.IO;
using GARSALIX.Components.PDF4NET.Cos;

namespace GARSALIX.Components.PDF4NET.Graphics
{
	/// <summary>
	/// An optional content group with its own canvas. What is drawn on the canvas is marked
	/// /OC /ID BDC ... EMC, so a viewer shows or hides it with the layer; it lies over the page
	/// canvas, in the same top-left coordinates.
	/// </summary>
	public class PDFLayer
	{
		private PDFCosObject layerObject = new PDFCosObject();
		private PDFBasicCanvas canvas;
		private PDFCosObject endMarker = new PDFCosObject();
		private string id = "/OC_" + Guid.NewGuid().ToString("N").ToUpper();

		internal PDFLayer(PDFPage page, string name)
		{
			layerObject.Dictionary.SetName("/Type", "/OCG");
			layerObject.Dictionary.SetString("/Name", name);
			canvas = new PDFBasicCanvas(page);
			canvas.RawStream.InternalStream = new MemoryStream();
			PDFHelper.WriteAscii(canvas.RawStream.InternalStream, "/OC " + id + " BDC\n");
			endMarker.Stream = System.Text.Encoding.ASCII.GetBytes("EMC\n");
		}

		internal string ID { get { return id; } }
		internal PDFCosObject LayerObject { get { return layerObject; } }
		internal PDFCosObject EndMarker { get { return endMarker; } }

		/// <summary>Gets the canvas the layer's content is drawn on.</summary>
		public PDFBasicCanvas Canvas { get { return canvas; } }

		/// <summary>Gets the name the viewer lists the layer under.</summary>
		public string Name { get { return layerObject.Dictionary.GetString("/Name", ""); } }

		/// <summary>Gets or sets whether the layer is shown when the file opens.</summary>
		public bool Visible { get; set; } = true;
	}

	/// <summary>
	/// The layers of a page canvas, drawn in their order over it.
	/// </summary>
	public class PDFCanvasLayerCollection : List<PDFLayer>
	{
		private PDFPage page;
		private PDFCosObject endStream;

		internal PDFCanvasLayerCollection(PDFPage page)
		{
			this.page = page;
		}

		/// <summary>
		/// Adds a layer with the given name and gives it; draw on its Canvas.
		/// </summary>
		public PDFLayer Add(string name)
		{
			PDFLayer layer = new PDFLayer(page, name);
			Add(layer);
			return layer;
		}

		internal List<PDFLayer> GetLayers()
		{
			return new List<PDFLayer>(this);
		}

		/// <summary>
		/// The layer streams, each followed by its EMC, and then the stream that closes the page
		/// canvas's graphics state (marked /EndCanvasLayer; the save gives it its Q).
		/// </summary>
		internal PDFArray GetLayerContents()
		{
			PDFArray contents = new PDFArray();
			foreach (PDFLayer layer in this)
			{
				contents.Add(layer.Canvas.RawStream);
				contents.Add(layer.EndMarker);
			}
			if (endStream == null)
			{
				endStream = new PDFCosObject();
				endStream.Dictionary.SetName("/PDF4NET:Type", "/EndCanvasLayer");
				endStream.InternalStream = new MemoryStream();
			}
			contents.Add(endStream);
			return contents;
		}

		internal PDFArray GetFinalLayerToWriteOn() { return GetLayerContents(); }
		internal PDFArray GetCurrentLayerResourcesDictionary() { return null; }
		internal PDFArray GetCurrentLayerExtGStateDictionary() { return null; }
		internal PDFArray GetCurrentLayerShadingDictionary() { return null; }

		internal PDFArray GetGroups(bool? visible)
		{
			PDFArray groups = new PDFArray();
			foreach (PDFLayer layer in this)
				if (visible == null || layer.Visible == visible.Value)
					groups.Add(layer.LayerObject);
			return groups;
		}
	}
}
