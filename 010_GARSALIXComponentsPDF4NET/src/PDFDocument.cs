/*
 * Holds an in-memory PDF document. The constructor creates a parser helper, and Initialize reads
 * that parser's document catalog into wrappers for pages, attachments, JavaScripts, bookmarks,
 * document information, viewer preferences and metadata. Most public properties write straight
 * into entries of that same catalog dictionary, such as /Version, /PageMode, /PageLayout,
 * /OpenAction, /AA and /ViewerPreferences, so the catalog is the state every member shares. Saving
 * runs a fixed chain of steps that turns layers, page canvases, attachments, JavaScripts and
 * metadata back into COS objects, then has the parser write them through a save session. The
 * default page width, height and orientation are read only by AddPage.
 */
using System;
using System.IO;
using GARSALIX.Components.PDF4NET.Cos;
using GARSALIX.Components.PDF4NET.PDFFile;
using GARSALIX.Components.PDF4NET.Actions;
using GARSALIX.Components.PDF4NET.Graphics;
using GARSALIX.Components.PDF4NET.Security;
using System.Collections.Generic;

namespace GARSALIX.Components.PDF4NET
{
	/// <summary>
	/// Represents .pdf document
	/// </summary>
	public class PDFDocument : IDisposable
	{
		/// <summary>
		/// Parser helper that owns the document catalog. Almost every member reaches the catalog
		/// through File.Parser, and Dispose sets this to null.
		/// </summary>
		private PDFParseHelper pdfFile;
		/// <summary>
		/// Sixteen random bytes made in Initialize. They are passed to the parser on every save and
		/// exposed as hex text by ID.
		/// </summary>
		private byte[] documentId;
		/// <summary>
		/// Default page width, in the same units as the PageSize table (Letter is 612 by 792).
		/// AddPage copies it to each new page.
		/// </summary>
		private double pageWidth;
		private double pageHeight;
		private PDFPageSize pageSize;
		private PDFPageOrientation pageOrientation;
		private PDFPageCollection pages;
		private PDFSecurityManager securityManager;
		private PDFXMPMetadata metadata;
		private PDFDocumentInformation documentInformation;
		private PDFViewerPreferences viewerPreferences;
		/// <summary>
		/// Root bookmark collection, rebuilt in Initialize from the catalog's /Outlines tree.
		/// </summary>
		private PDFBookmarkCollection bookmarks;
		private PDFDocumentAttachmentCollection attachments;
		private PDFJavaScriptCollection javaScripts;

		private PDFAction openAction;
		private PDFJavaScriptAction beforeCloseAction;
		private PDFJavaScriptAction beforeSaveAction;
		private PDFJavaScriptAction afterSaveAction;
		private PDFJavaScriptAction beforePrintAction;
		private PDFJavaScriptAction afterPrintAction;

		private bool isNewDocument;
		private Dictionary<string, Object> sharedObjectsCache;

		/// <summary>
		/// Starts false. While it is false, PreparePagesForSave adds the watermark to every page
		/// that lacks one.
		/// </summary>
		bool isValidSerialNumber = false;


		/// <summary>
		/// Creates an instance of PDFDocument class.
		/// </summary>
		/// <returns>PDFDocument instance.</returns>
		public PDFDocument()
		{
			// A fresh parser helper supplies an empty catalog, so Initialize runs with isNew true
			// and without the bookmark cycle check.
			pdfFile = new PDFParseHelper();
			isNewDocument = true;
			this.Initialize(pdfFile, true, false);
		}
		internal PDFParseHelper File
		{
			get
			{
				return pdfFile;
			}
		}
		internal Dictionary<string, Object> SharedObjectsCache
		{
			get
			{
				return sharedObjectsCache;
			}
		}
		internal bool IsValidSerialNumber
		{
			get
			{
				return isValidSerialNumber;
			}
		}

		/// <summary>
		/// The loading order matters: the pages collection must exist before LoadBookmarks, because
		/// bookmark destinations are mapped onto this.Pages by index.
		/// </summary>
		private void Initialize(PDFParseHelper file, bool isNew, bool checkCrossReferences)
		{
			// System.Random draws each byte with Next(256), which gives a value from 0 to 255
			// inclusive, so all 16 bytes are filled.
			Random random = new Random();
			documentId = new byte[16];
			int index;
			for (index = 0; index < documentId.Length; index++)
			{
				documentId[index] = (byte)random.Next(256); // 0 - 255
			}

			// Letter in points, 612 by 792. These are the same numbers the PageSize setter uses
			// for Letter.
			pageSize = PDFPageSize.Letter;
			pageWidth = 612;
			pageHeight = 792;
			pageOrientation = PDFPageOrientation.Portrait;

			PDFCosObject catalog;
			catalog = file.Parser.DocumentCatalog;
			// The /Perms entry is dropped from the catalog of every loaded document before any
			// wrapper reads the catalog.
			catalog.Dictionary.Remove("/Perms");

			pages = new PDFPageCollection(this, isNew);
			LoadAttachments();
			this.LoadJavaScripts();
			this.LoadBookmarks(checkCrossReferences);
			this.LoadDocumentInformation();

			// Loading creates or rewraps catalog entries, such as the /Outlines object. Clearing
			// the flag afterwards stops those loading edits from counting as user changes.
			catalog.Modified = false;
		}
		/// <summary>
		/// Creates an empty attachment collection only when the catalog has no /Names dictionary,
		/// or when /Names has no /EmbeddedFiles name tree. When such a tree is present, the field
		/// stays null, which is why Dispose checks it.
		/// </summary>
		private void LoadAttachments()
		{
			PDFCosObject catalog = this.File.Parser.DocumentCatalog;
			PDFDictionary names = catalog.Dictionary.GetDictionary("/Names", (PDFDictionary)null);
			if (names != null)
			{
				PDFNameTree embeddedFiles = names.GetObject("/EmbeddedFiles") as PDFNameTree;
				if (embeddedFiles == null)
				{
					attachments = new PDFDocumentAttachmentCollection(this);
				}
			}
			else
			{
				attachments = new PDFDocumentAttachmentCollection(this);
			}
		}
		/// <summary>
		/// Follows the same rule as LoadAttachments, but for the /JavaScript name tree. The
		/// collection is built on the catalog object itself rather than on the document.
		/// </summary>
		private void LoadJavaScripts()
		{
			PDFCosObject catalog = this.File.Parser.DocumentCatalog;
			PDFDictionary names = catalog.Dictionary.GetDictionary("/Names", (PDFDictionary)null);
			if (names != null)
			{
				PDFNameTree javaScriptTree = names.GetObject("/JavaScript") as PDFNameTree;
				if (javaScriptTree == null)
				{
					javaScripts = new PDFJavaScriptCollection(catalog);
				}
			}
			else
			{
				javaScripts = new PDFJavaScriptCollection(catalog);
			}
		}
		/// <summary>
		/// Builds the root bookmark list. The collection is created with no parent, and its
		/// Document is set afterwards so that bookmarks added later can find this document.
		/// </summary>
		private void LoadBookmarks(bool checkCrossReferences)
		{
			bookmarks = new PDFBookmarkCollection(null);
			bookmarks.Document = this;
			PDFDictionary outlinesDictionary = null;
			// /Outlines may be stored as an indirect object or as a direct dictionary. A direct
			// dictionary is wrapped in a new PDFCosObject and stored back, so the catalog always
			// ends up holding an object.
			PDFCosObject outlinesObject = this.File.Parser.DocumentCatalog.Dictionary.GetCosObject("/Outlines", (PDFCosObject)null);
			if (outlinesObject == null)
			{
				outlinesDictionary = this.File.Parser.DocumentCatalog.Dictionary.GetDictionary("/Outlines", (PDFDictionary)null);
				if (outlinesDictionary != null)
				{
					outlinesObject = new PDFCosObject(outlinesDictionary);
					this.File.Parser.DocumentCatalog.Dictionary.SetCosObject("/Outlines", outlinesObject);
				}
			}
			else
			{
				outlinesDictionary = outlinesObject.Dictionary;
			}
			// The root keeps the dictionary's modified flag false even after its children are
			// read, so an unchanged outline tree stays unmodified.
			if (outlinesDictionary != null)
			{
				PDFCosObject first = outlinesDictionary.GetCosObject("/First", (PDFCosObject)null);
				this.LoadBookmarks(first, bookmarks, checkCrossReferences);
				outlinesDictionary.Modified = false;
			}
			else
			{
				// When there is no outline tree at all, an empty root with /Type /Outlines and
				// /Count 0 is created. It is marked unmodified so that adding it does not by
				// itself count as a change.
				outlinesObject = new PDFCosObject();
				outlinesObject.Dictionary.SetName("/Type", "/Outlines");
				outlinesObject.Dictionary.SetInteger("/Count", 0);
				outlinesObject.Dictionary.Modified = false;
				this.File.Parser.DocumentCatalog.Dictionary.SetCosObject("/Outlines", outlinesObject);
			}
		}
		/// <summary>
		/// Walks one sibling chain through /Next and recurses into each item's /First child chain,
		/// so every bookmark lands in the collection of its own parent.
		/// </summary>
		private void LoadBookmarks(PDFCosObject outline, PDFBookmarkCollection collection, bool checkCrossReferences)
		{
			while (outline != null)
			{
				PDFCosObject next = outline.Dictionary.GetCosObject("/Next", (PDFCosObject)null);
				PDFCosObject previous = outline.Dictionary.GetCosObject("/Prev", (PDFCosObject)null);

				// check cross reference
				if (checkCrossReferences)
				{
					// Cycle check. The visited set is seeded with the /Next item, and then the
					// /Prev chain is walked backwards. If any item repeats, or if an earlier item
					// is the upcoming /Next, the sibling walk stops after the current bookmark.
					// Example: A has Next=B and Prev=B. B is seeded, Prev finds B, so the walk
					// ends after A.
					bool isCircular = false;
					Dictionary<PDFCosObject, byte> visited = new Dictionary<PDFCosObject, byte>();
					if (next != null)
					{
						visited[next] = 1;
					}
					while (previous != null)
					{
						if (visited.ContainsKey(previous))
						{
							isCircular = true;
							break;
						}
						visited[previous] = 1;
						// The indexer result is cast with as, so a /Prev that is not a COS object
						// ends the backward walk, just like a missing entry.
						previous = previous.Dictionary["/Prev"] as PDFCosObject;
					}
					if (isCircular)
					{
						next = null;
					}
					visited.Clear();
					visited = null;
				}

				// The bookmark is added before its children are loaded. Adding it can mark the
				// parent dictionary as modified, so that flag is cleared again right away.
				PDFBookmark bookmark = new PDFBookmark(outline);
				collection.Add(bookmark);
				if (collection.Parent != null)
				{
					collection.Parent.Dictionary.Modified = false;
				}
				PDFGoToAction goToAction = bookmark.Action as PDFGoToAction;
				if (goToAction != null && goToAction.Destination != null)
				{
					// The first element of the raw destination array is taken as the target page
					// object.
					PDFCosObject pageObject = goToAction.Destination.RawDestination.GetCosObject(0);
					if (pageObject != null)
					{
						// The page index is searched only among the direct /Kids of the root
						// /Pages node, and the match is used only if it falls inside Pages.Count.
						// A page found at kid index 2 becomes Pages[2]. A page in a nested page
						// tree node is not matched, and its Destination.Page is left as it was.
						PDFDictionary pagesDictionary = this.File.Parser.DocumentCatalog.Dictionary.GetDictionary("/Pages", (PDFDictionary)null);
						PDFArray kids = pagesDictionary.GetArray("/Kids", (PDFArray)null);
						int pageIndex = kids.IndexOf(pageObject);
						if (pageIndex != -1)
						{
							if (pageIndex < this.Pages.Count)
							{
								goToAction.Destination.Page = this.Pages[pageIndex];
								// Linking the destination to the page wrapper touches the raw
								// destination, so its flag is reset to keep a plain load
								// unmodified.
								goToAction.Destination.RawDestination.Modified = false;
							}
						}
					}
				}
				this.LoadBookmarks(outline.Dictionary.GetCosObject("/First", (PDFCosObject)null), bookmark.Bookmarks, checkCrossReferences);
				// The next sibling is taken from the value captured before the cycle check. That
				// value is null when a cycle was found, which ends the while loop.
				outline = next;

				bookmark.Dictionary.Modified = false;
			}
		}
		/// <summary>
		/// Each wrapper is created only when its source entry exists. Otherwise
		/// documentInformation, viewerPreferences and metadata stay null, and UpdateMetadata and
		/// the property getters see that null.
		/// </summary>
		private void LoadDocumentInformation()
		{
			if (this.File.Parser.DocumentInformation != null)
			{
				documentInformation = new PDFDocumentInformation(this.File.Parser.DocumentInformation);
			}
			PDFDictionary preferences = this.File.Parser.DocumentCatalog.Dictionary.GetDictionary("/ViewerPreferences", (PDFDictionary)null);
			if (preferences != null)
			{
				viewerPreferences = new PDFViewerPreferences(preferences);
			}
			PDFCosObject metadataObject = File.Parser.DocumentCatalog.Dictionary.GetCosObject("/Metadata", (PDFCosObject)null);
			if (metadataObject != null)
			{
				metadata = new PDFXMPMetadata(metadataObject);
			}
		}
		/// <summary>
		/// Stores a document-level trigger action in the catalog's /AA dictionary under the given
		/// key, creating /AA on first use. Passing null removes that key, and /AA itself is removed
		/// once it becomes empty, so no empty dictionary is written.
		/// </summary>
		private void SetAdditionalAction(string trigger, PDFAction action)
		{
			if (action != null)
			{
				PDFDictionary additionalActions = this.File.Parser.DocumentCatalog.Dictionary.GetDictionary("/AA", (PDFDictionary)null);
				if (additionalActions == null)
				{
					additionalActions = new PDFDictionary();
					this.File.Parser.DocumentCatalog.Dictionary.SetDictionary("/AA", additionalActions);
				}
				additionalActions.SetDictionary(trigger, action.Dictionary);
			}
			else
			{
				PDFDictionary additionalActions = this.File.Parser.DocumentCatalog.Dictionary.GetDictionary("/AA", (PDFDictionary)null);
				if (additionalActions != null)
				{
					additionalActions.Remove(trigger);
					if (additionalActions.Count == 0)
					{
						this.File.Parser.DocumentCatalog.Dictionary.Remove("/AA");
					}
				}
			}
		}
		/// <summary>
		/// The preparation order matters. Layer entries are written before page contents are
		/// compressed, and attachments and JavaScripts are turned into name arrays before the
		/// parser writes the catalog. fileName is not used by this method.
		/// </summary>
		private void SaveDocument(string fileName, Stream stream)
		{
			// Getting/Setting cos objects
			this.WriteOptionalContentProperties();
			this.WriteLayerProperties();
			this.PreparePagesForSave();
			this.FinalizePageContents();
			this.WriteAttachments();
			this.WriteJavaScripts();
			this.PrepareAdditionalObjects();
			this.UpdateMetadata();

			// Saving
			int writerParameter = PDFHelper.NextRandom();

			// A random value from PDFHelper.NextRandom is passed to the save session. The
			// VisitedObjects dictionary is created fresh for each save.
			CosSaveSession writer = new CosSaveSession(writerParameter, stream, false);
			writer.VisitedObjects = new Dictionary<PDFCosObject, bool>();

			PDFSecurityManager security;
			// A security manager is passed to the parser only when one is set and IsImported is
			// false. Otherwise the document is written with no security manager.
			security = securityManager != null && !securityManager.IsImported ? securityManager : null;
			// File and memory streams are given to the parser directly. Any other stream is first
			// filled through a 128000-byte initial MemoryStream, and the result is copied to the
			// target in one WriteTo call after the parser finishes.
			if (stream is FileStream || stream is MemoryStream)
			{
				this.File.Parser.SaveAsync(writer, security, documentId);
			}
			else
			{
				MemoryStream buffer;
				buffer = new MemoryStream(128000);
				writer.DestinationStream = buffer;
				this.File.Parser.SaveAsync(writer, security, documentId);
				buffer.WriteTo(stream);
				buffer.Close();
				buffer = null;
			}
		}
		/// <summary>
		/// Runs once per save, over every page. Each page canvas is prepared before the watermark
		/// check, and IsWatermarked stops a second save from stamping the same page twice.
		/// </summary>
		private void PreparePagesForSave()
		{
			int i;
			for (i = 0; i < Pages.Count; i++)
			{
				Pages[i].PrepareCanvasForSaving();
				// Without a valid serial number every page carries the evaluation notice.
				if (!IsValidSerialNumber && !Pages[i].IsWatermarked)
				{
					Pages[i].AddWatermarking();
					Pages[i].IsWatermarked = true;
				}
			}
		}
		private void FinalizePageContents()
		{
			int i;
			for (i = 0; i < Pages.Count; i++)
			{
				this.FinalizePageContent(i, false);
			}
		}
		/// <summary>
		/// Fixes up the page's content streams that have no /Filter and still carry the
		/// /PDF4NET:Type marker. It appends the Q operator, which restores the graphics state,
		/// where a canvas has no layers, removes the marker, and flate-compresses the marked
		/// streams. keepMarkers true leaves the Q operators out and keeps the markers.
		/// </summary>
		private void FinalizePageContent(int pageIndex, bool keepMarkers)
		{
			int underCanvasLayers;
			underCanvasLayers = 0;
			int canvasLayers;
			canvasLayers = Pages[pageIndex].Canvas != null ? Pages[pageIndex].Canvas.Layers.Count : 0;
			PDFCosObject envelopeStream;
			envelopeStream = null;
			PDFCosObject endLayerStream;
			endLayerStream = null;
			PDFDictionary pageDictionary;
			pageDictionary = Pages[pageIndex].Dictionary;
			PDFArray contents;
			// A page with no /Contents array gets an empty array, so the loop below simply does
			// nothing.
			contents = pageDictionary.GetArray("/Contents", new PDFArray());
			int i;
			for (i = 0; i < contents.Length; i++)
			{
				PDFCosObject contentStream;
				contentStream = contents[i] as PDFCosObject;
				if (contentStream != null)
				{
					string filter;
					filter = contentStream.Dictionary.GetString("/Filter", "");
					// Only unfiltered streams are touched, so a stream compressed by an earlier
					// save is never re-encoded or given a second Q.
					if (filter == "")
					{
						string streamType;
						streamType = contentStream.Dictionary.GetString("/PDF4NET:Type", "");
						if (streamType != "")
						{
							if (streamType == "/UnderCanvas")
							{
								if (underCanvasLayers == 0)
								{
									if (!keepMarkers)
									{
										PDFHelper.WriteAscii(contentStream.InternalStream, "Q\n");
									}
								}
							}
							if (streamType == "/Canvas")
							{
								if (canvasLayers == 0)
								{
									if (!keepMarkers)
									{
										PDFHelper.WriteAscii(contentStream.InternalStream, "Q\n");
									}
								}
							}
							// An /EndCanvasLayer stream is remembered, and a later /PageEnvelope
							// stream takes over that remembered stream. Each one gets its closing
							// Q only after the loop, once the whole content array has been seen.
							if (streamType == "/EndCanvasLayer")
							{
								endLayerStream = contentStream;
							}
							if (streamType == "/PageEnvelope")
							{
								envelopeStream = endLayerStream;
								endLayerStream = null;
							}
							if (!keepMarkers)
							{
								contentStream.Dictionary.Remove("/PDF4NET:Type");
							}
							// End-layer and envelope streams are left uncompressed, because the Q
							// written after the loop is still appended to them as plain ASCII.
							if (streamType != "/EndCanvasLayer")
							{
								if (streamType != "/PageEnvelope")
								{
									contentStream.Dictionary.SetName("/Filter", "/FlateDecode");
									contentStream.Stream = PDFHelper.EncodeFlate(contentStream.Stream);
								}
							}
						}
					}
				}
			}
			if (envelopeStream != null)
			{
				PDFHelper.WriteAscii(envelopeStream.InternalStream, "Q\n");
			}
			if (endLayerStream != null)
			{
				PDFHelper.WriteAscii(endLayerStream.InternalStream, "Q\n");
			}
		}
		/// <summary>
		/// Rewrites each even slot of the attachment name array, which holds alternating key and
		/// value entries, with a zero-padded key. Index 0 becomes 000000 and index 2 becomes
		/// 000002, so the keys are unique and sort in array order.
		/// </summary>
		private void WriteAttachments()
		{
			if (attachments != null)
			{
				if (attachments.Count > 0)
				{
					PDFCosObject catalog = this.File.Parser.DocumentCatalog;
					PDFDictionary names = catalog.Dictionary.GetDictionary("/Names", (PDFDictionary)null);
					if (names == null)
					{
						names = new PDFDictionary();
						catalog.Dictionary.SetDictionary("/Names", names);
					}
					// When /Names and its /EmbeddedFiles entry do not exist, they are created.
					// Writing happens only when there is at least one attachment.
					PDFCosObject embeddedFiles = names.GetCosObject("/EmbeddedFiles", (PDFCosObject)null);
					if (embeddedFiles == null)
					{
						embeddedFiles = new PDFCosObject();
						names.SetCosObject("/EmbeddedFiles", embeddedFiles);
					}
					int index;
					for (index = 0; index < attachments.DocumentAttachmentArray.Length; index += 2)
					{
						attachments.DocumentAttachmentArray[index] = new PDFString(index.ToString("000000"));
					}
					embeddedFiles.Dictionary.SetArray("/Names", attachments.DocumentAttachmentArray);
				}
			}
		}
		/// <summary>
		/// Works the same way as WriteAttachments, but for the /JavaScript name tree. Each
		/// even-index key is replaced by its zero-padded index before the array is stored as
		/// /Names.
		/// </summary>
		private void WriteJavaScripts()
		{
			if (javaScripts != null)
			{
				if (javaScripts.Count > 0)
				{
					PDFCosObject catalog = this.File.Parser.DocumentCatalog;
					PDFDictionary names = catalog.Dictionary.GetDictionary("/Names", (PDFDictionary)null);
					if (names == null)
					{
						names = new PDFDictionary();
						catalog.Dictionary.SetDictionary("/Names", names);
					}
					PDFCosObject javaScriptTree = names.GetCosObject("/JavaScript", (PDFCosObject)null);
					if (javaScriptTree == null)
					{
						javaScriptTree = new PDFCosObject();
						names.SetCosObject("/JavaScript", javaScriptTree);
					}
					int index;
					for (index = 0; index < javaScripts.JavaScriptArray.Length; index += 2)
					{
						javaScripts.JavaScriptArray[index] = new PDFString(index.ToString("000000"));
					}
					javaScriptTree.Dictionary.SetArray("/Names", javaScripts.JavaScriptArray);
				}
			}
		}
		private void PrepareAdditionalObjects()
		{
		}
		/// <summary>
		/// Pushes document information changes and this document's own state into the XMP metadata.
		/// </summary>
		private void UpdateMetadata()
		{
			if (metadata != null)
			{
				if (documentInformation != null)
				{
					metadata.ApplyChanges(documentInformation);
				}
				// When the information dictionary changed, the metadata object is forced to be
				// marked as modified as well, so both are written together.
				metadata.ApplyChanges(this);
				
				if (documentInformation != null)
				{
					if (documentInformation.Dictionary.Modified)
					{
						metadata.MetadataObject.Modified = true;
					}
				}

				// A SourceObjectID of 0 is taken to mean the metadata object was not read from the
				// file, so it is linked into the catalog here. With no metadata wrapper, /Metadata
				// is removed from the catalog instead.
				if (metadata.MetadataObject.SourceObjectID == 0)
				{
					this.File.Parser.DocumentCatalog.Dictionary.SetCosObject("/Metadata", metadata.MetadataObject);
				}
			}
			else
			{
				this.File.Parser.DocumentCatalog.Dictionary.Remove("/Metadata");
			}
		}
		/// <summary>
		/// Runs before FinalizePageContents, so the rebuilt /Contents arrays still carry the
		/// markers that the finalize step looks for.
		/// </summary>
		private void WriteLayerProperties()
		{
			int i;
			for (i = 0; i < Pages.Count; i++)
			{
				this.WritePageLayers(i);
			}
		}
		/// <summary>
		/// Registers each layer of a page canvas under /Resources /Properties by its ID. It then
		/// rebuilds /Contents as the streams in front of the first layer's canvas stream, followed
		/// by the layer contents from the canvas.
		/// </summary>
		private void WritePageLayers(int pageIndex)
		{
			if (Pages[pageIndex].Canvas != null)
			{
				List<PDFLayer> underLayers;
				underLayers = new List<PDFLayer>();
				List<PDFLayer> layers;
				layers = Pages[pageIndex].Canvas.Layers.GetLayers();
				if (underLayers.Count + layers.Count > 0)
				{
					PDFDictionary resources;
					// Missing /Resources and /Properties dictionaries are created, so the layer
					// IDs always have a place to be stored.
					resources = Pages[pageIndex].Dictionary.GetDictionary("/Resources", (PDFDictionary)null);
					if (resources == null)
					{
						resources = new PDFDictionary();
						Pages[pageIndex].Dictionary.SetDictionary("/Resources", resources);
					}
					PDFDictionary properties;
					properties = resources.GetDictionary("/Properties", (PDFDictionary)null);
					if (properties == null)
					{
						properties = new PDFDictionary();
						resources.SetDictionary("/Properties", properties);
					}
					int m;
					for (m = 0; m < underLayers.Count; m++)
					{
						properties.SetCosObject(underLayers[m].ID, underLayers[m].LayerObject);
					}
					int r;
					for (r = 0; r < layers.Count; r++)
					{
						properties.SetCosObject(layers[r].ID, layers[r].LayerObject);
					}
					PDFArray contents;
					contents = Pages[pageIndex].Dictionary.GetArray("/Contents", (PDFArray)null);
					int firstIndex;
					firstIndex = 0;
					int lastIndex;
					// Example: with contents [A, B, L0, L1], where layers[0].Canvas.RawStream is
					// L0 at index 2, lastIndex becomes 1. The new contents are then A, B and the
					// layer contents. If that stream is not found in the array, every existing
					// item is kept.
					lastIndex = contents.Length - 1;
					if (underLayers.Count > 0)
					{
						firstIndex = contents.IndexOf(underLayers[underLayers.Count - 1].Canvas.RawStream) + 1;
					}
					if (layers.Count > 0)
					{
						lastIndex = contents.IndexOf(layers[0].Canvas.RawStream);
						if (lastIndex == -1)
						{
							lastIndex = contents.Length - 1;
						}
						else
						{
							lastIndex--;
						}
					}
					PDFArray newContents;
					newContents = new PDFArray();
					int i;
					for (i = firstIndex; i <= lastIndex; i++)
					{
						newContents.Add(contents.GetItem(i));
					}
					PDFArray layerContents;
					layerContents = null;
					// The layer streams come only from GetLayerContents, appended after the kept
					// prefix. Any old stream after the prefix is dropped unless GetLayerContents
					// returns it again.
					layerContents = Pages[pageIndex].Canvas.Layers.GetLayerContents();
					int j;
					for (j = 0; j < layerContents.Length; j++)
					{
						newContents.Add(layerContents.GetItem(j));
					}
					Pages[pageIndex].Dictionary.SetArray("/Contents", newContents);
					layers.Clear();
					underLayers.Clear();
				}
			}
		}
		/// <summary>
		/// Adds up LayerCount over all pages. If any layers exist, it builds the catalog's
		/// /OCProperties with /OCGs and a default /D configuration named Layers, holding /ON, /OFF
		/// and /Order. If there are none, /OCProperties is removed.
		/// </summary>
		private void WriteOptionalContentProperties()
		{
			int layerCount;
			layerCount = 0;
			int underLayerCount;
			underLayerCount = 0;
			int i;
			for (i = 0; i < Pages.Count; i++)
			{
				layerCount += Pages[i].LayerCount;
				layerCount += underLayerCount;
				if (underLayerCount > 0)
				{
					break;
				}
			}
			if (layerCount > 0)
			{
				PDFDictionary ocProperties;
				ocProperties = this.File.Parser.DocumentCatalog.Dictionary.GetDictionary("/OCProperties", (PDFDictionary)null);
				if (ocProperties == null)
				{
					ocProperties = new PDFDictionary();
					this.File.Parser.DocumentCatalog.Dictionary.SetDictionary("/OCProperties", ocProperties);
				}
				PDFArray groups;
				groups = this.CollectLayerGroups("flat");
				ocProperties.SetArray("/OCGs", groups);
				PDFDictionary defaultConfig;
				defaultConfig = new PDFDictionary();
				// A new /D dictionary is created on every save, so any default configuration
				// already in the file is replaced.
				ocProperties.SetDictionary("/D", defaultConfig);
				PDFArray visible;
				visible = this.CollectLayerGroups("visible");
				defaultConfig.SetArray("/ON", visible);
				PDFArray hidden;
				hidden = this.CollectLayerGroups("invisible");
				defaultConfig.SetArray("/OFF", hidden);
				PDFArray order;
				order = this.CollectLayerGroups("ordered");
				defaultConfig.SetArray("/Order", order);
				defaultConfig.SetString("/Name", "Layers");
				if (underLayerCount > 0)
				{
					PDFArray usage;
					usage = CreateUsageApplications();
					defaultConfig.SetArray("/AS", usage);
				}
			}
			else
			{
				this.File.Parser.DocumentCatalog.Dictionary.Remove("/OCProperties");
			}
		}
		/// <summary>
		/// Concatenates the optional content group arrays of all pages that have a canvas, in page
		/// order. The flat and ordered kinds both pass null to GetGroups, visible passes true and
		/// invisible passes false.
		/// </summary>
		private PDFArray CollectLayerGroups(string kind)
		{
			PDFArray result;
			result = new PDFArray();
			int pageIndex;
			for (pageIndex = 0; pageIndex < Pages.Count; pageIndex++)
			{
				if (Pages[pageIndex].Canvas != null)
				{
					PDFArray groups;
					groups = null;
					int i;
					string selector;
					selector = kind;
					if (selector != null)
					{
						switch (selector)
						{
						case "flat":
							{
								groups = Pages[pageIndex].Canvas.Layers.GetGroups(null);
								break;
							}
						case "ordered":
							{
								groups = Pages[pageIndex].Canvas.Layers.GetGroups(null);
								break;
							}
						case "visible":
							{
								groups = Pages[pageIndex].Canvas.Layers.GetGroups(true);
								break;
							}
						case "invisible":
							{
								groups = Pages[pageIndex].Canvas.Layers.GetGroups(false);
								break;
							}
						}
					}
					for (i = 0; i < groups.Length; i++)
					{
						result.Add(groups.GetItem(i));
					}
				}
			}
			return result;
		}
		/// <summary>
		/// Builds three usage application dictionaries, for the View, Print and Export events. Each
		/// has an empty /OCGs array, and its /Category is written as a raw symbol holding the array
		/// text.
		/// </summary>
		private PDFArray CreateUsageApplications()
		{
			PDFArray result;
			result = new PDFArray();
			PDFDictionary view;
			view = new PDFDictionary();
			view.SetName("/Event", "/View");
			view.SetObject("/Category", new CosSymbol("[/View]"));
			PDFArray viewGroups;
			viewGroups = new PDFArray();
			view.SetArray("/OCGs", viewGroups);
			PDFDictionary print;
			print = new PDFDictionary();
			print.SetName("/Event", "/Print");
			print.SetObject("/Category", new CosSymbol("[/Print]"));
			PDFArray printGroups;
			printGroups = new PDFArray();
			print.SetArray("/OCGs", printGroups);
			PDFDictionary export;
			export = new PDFDictionary();
			export.SetName("/Event", "/Export");
			export.SetObject("/Category", new CosSymbol("[/Export]"));
			PDFArray exportGroups;
			exportGroups = new PDFArray();
			export.SetArray("/OCGs", exportGroups);
			result.Add(view);
			result.Add(print);
			result.Add(export);
			return result;
		}
		/// <summary>
		/// Depth-first search of a name tree. The node's own /Names array, read as key and value
		/// pairs, is checked first, then each /Kids node is searched in turn. The first value whose
		/// key text matches is returned, or null if there is none. A value that is not a COS object
		/// also returns null.
		/// </summary>
		private PDFCosObject FindNameTreeEntry(PDFDictionary node, string name)
		{
			PDFArray names;
			names = node["/Names"] as PDFArray;
			int i;
			PDFString key;
			if (names != null)
			{
				for (i = 0; i < names.Length; i += 2)
				{
					key = names[i] as PDFString;
					if (key != null)
					{
						if (key.Value == name)
						{
							return names[i + 1] as PDFCosObject;
						}
					}
				}
			}
			PDFArray kids;
			kids = node["/Kids"] as PDFArray;
			if (kids != null)
			{
				int j;
				for (j = 0; j < kids.Length; j++)
				{
					PDFCosObject kid;
					kid = kids[j] as PDFCosObject;
					if (kid != null)
					{
						PDFCosObject found;
						found = null;
						found = this.FindNameTreeEntry(kid.Dictionary, name);
						if (found != null)
						{
							return found;
						}
					}
				}
			}
			return null;
		}

		/// <summary>
		/// Gets the unique ID of this PDF file. This ID is generated on document construction.
		/// </summary>
		public string ID
		{
			get
			{
				// The same bytes are used on every save, so the ID stays fixed for the life of
				// this instance.
				return CommonMethods.ToHexString(documentId);
			}
		}

		/// <summary>
		/// Gets/Sets version of pdf specification.
		/// </summary>
		public PDFVersion PDFVersion
		{
			get
			{
				PDFVersion pdfVersion;
				pdfVersion = PDFVersion.Unknown;
				string version;
				// A missing /Version entry reads as an empty string. That value, and any value
				// outside /1.0 to /1.7, maps to PDFVersion.Unknown.
				version = File.Parser.DocumentCatalog.Dictionary.GetString("/Version", "");
				string key = version;
				switch (key)
				{
				case "/1.0":
					{
						pdfVersion = PDFVersion.Version10;
						break;
					}
				case "/1.1":
					{
						pdfVersion = PDFVersion.Version11;
						break;
					}
				case "/1.2":
					{
						pdfVersion = PDFVersion.Version12;
						break;
					}
				case "/1.3":
					{
						pdfVersion = PDFVersion.Version13;
						break;
					}
				case "/1.4":
					{
						pdfVersion = PDFVersion.Version14;
						break;
					}
				case "/1.5":
					{
						pdfVersion = PDFVersion.Version15;
						break;
					}
				case "/1.6":
					{
						pdfVersion = PDFVersion.Version16;
						break;
					}
				case "/1.7":
					{
						pdfVersion = PDFVersion.Version17;
						break;
					}
				}
				return pdfVersion;
			}
			set
			{
				// Unknown is rejected. Any other value that has no case below falls back to /1.4.
				if (value == PDFVersion.Unknown)
				{
					throw new ArgumentOutOfRangeException("PDFVersion", "PDFVersion cannot be set to unknown.");
				}
				string pdfVersionName;
				pdfVersionName = "/1.4";
				PDFVersion requested = value;
				switch (requested)
				{
				case PDFVersion.Version10:
					{
						pdfVersionName = "/1.0";
						break;
					}
				case PDFVersion.Version11:
					{
						pdfVersionName = "/1.1";
						break;
					}
				case PDFVersion.Version12:
					{
						pdfVersionName = "/1.2";
						break;
					}
				case PDFVersion.Version13:
					{
						pdfVersionName = "/1.3";
						break;
					}
				case PDFVersion.Version14:
					{
						pdfVersionName = "/1.4";
						break;
					}
				case PDFVersion.Version15:
					{
						pdfVersionName = "/1.5";
						break;
					}
				case PDFVersion.Version16:
					{
						pdfVersionName = "/1.6";
						break;
					}
				case PDFVersion.Version17:
					{
						pdfVersionName = "/1.7";
						break;
					}
				}
				File.Parser.DocumentCatalog.Dictionary.SetName("/Version", pdfVersionName);
			}
		}
		/// <summary>
		/// Gets/Sets default page width.
		/// </summary>
		public double PageWidth
		{
			get
			{
				return pageWidth;
			}
			set
			{
				pageWidth = value;
			}
		}
		/// <summary>
		/// Gets/Sets default page height.
		/// </summary>
		public double PageHeight
		{
			get
			{
				return pageHeight;
			}
			set
			{
				pageHeight = value;
			}
		}
		/// <summary>
		/// Gets/Sets the default page size for this document.
		/// </summary>
		public PDFPageSize PageSize
		{
			get
			{
				return pageSize;
			}
			set
			{
				// Sets the width and height in points for each listed size, with width always
				// first as given. A4, for example, gives 595 by 842. A size that has no branch
				// keeps the previous dimensions, and orientation is not applied here.
				pageSize = value;
				if (pageSize == PDFPageSize.A0)
				{
					this.PageWidth = 2380;
					this.PageHeight = 3368;
				}
				if (pageSize == PDFPageSize.A1)
				{
					this.PageWidth = 1684;
					this.PageHeight = 2380;
				}
				if (pageSize == PDFPageSize.A2)
				{
					this.PageWidth = 1190;
					this.PageHeight = 1684;
				}
				if (pageSize == PDFPageSize.A3)
				{
					this.PageWidth = 842;
					this.PageHeight = 1190;
				}
				if (pageSize == PDFPageSize.A4)
				{
					this.PageWidth = 595;
					this.PageHeight = 842;
				}
				if (pageSize == PDFPageSize.A5)
				{
					this.PageWidth = 420;
					this.PageHeight = 595;
				}
				if (pageSize == PDFPageSize.B4)
				{
					this.PageWidth = 729;
					this.PageHeight = 1032;
				}
				if (pageSize == PDFPageSize.B5)
				{
					this.PageWidth = 516;
					this.PageHeight = 729;
				}
				if (pageSize == PDFPageSize.Letter)
				{
					this.PageWidth = 612;
					this.PageHeight = 792;
				}
				if (pageSize == PDFPageSize.Legal)
				{
					this.PageWidth = 612;
					this.PageHeight = 1008;
				}
				if (pageSize == PDFPageSize.Tabloid)
				{
					this.PageWidth = 792;
					this.PageHeight = 1224;
				}
				if (pageSize == PDFPageSize.Ledger)
				{
					this.PageWidth = 1224;
					this.PageHeight = 792;
				}
				if (pageSize == PDFPageSize.Statement)
				{
					this.PageWidth = 396;
					this.PageHeight = 612;
				}
				if (pageSize == PDFPageSize.Executive)
				{
					this.PageWidth = 540;
					this.PageHeight = 720;
				}
				if (pageSize == PDFPageSize.Folio)
				{
					this.PageWidth = 612;
					this.PageHeight = 936;
				}
				if (pageSize == PDFPageSize.Quarto)
				{
					this.PageWidth = 610;
					this.PageHeight = 780;
				}
				if (pageSize == PDFPageSize.Size10x14)
				{
					this.PageWidth = 720;
					this.PageHeight = 1008;
				}
			}
		}

		/// <summary>
		/// Gets/Sets the default page orientation for this document.
		/// </summary>
		public PDFPageOrientation PageOrientation
		{
			get
			{
				return pageOrientation;
			}
			set
			{
				pageOrientation = value;
			}
		}
		/// <summary>
		/// Gets pages of this document.
		/// </summary>
		public PDFPageCollection Pages
		{
			get
			{
				return pages;
			}
		}
		/// <summary>
		/// Gets/Sets current security manager for this document. Null if document is not encrypted.
		/// </summary>
		public PDFSecurityManager SecurityManager
		{
			get
			{
				return securityManager;
			}
			set
			{
				securityManager = value;
			}
		}
		/// <summary>
		/// Gets/Sets the metadata of this document.
		/// </summary>
		public PDFXMPMetadata Metadata
		{
			get
			{
				return metadata;
			}
			set
			{
				metadata = value;
			}
		}
		/// <summary>
		/// Gets/Sets the document information of this PDF.
		/// </summary>
		public PDFDocumentInformation DocumentInformation
		{
			get
			{
				return documentInformation;
			}
			set
			{
				// Assigning the same instance does nothing. Assigning null detaches the
				// information object from the parser and also removes /Metadata from the catalog.
				if (documentInformation != value)
				{
					documentInformation = value;
					if (documentInformation != null)
					{
						this.File.Parser.DocumentInformation = documentInformation.DocInfoObject;
					}
					else
					{
						this.File.Parser.DocumentInformation = null;
						this.File.Parser.DocumentCatalog.Dictionary.Remove("/Metadata");
					}
				}
			}
		}
		/// <summary>
		/// Gets/Sets the viewer preferences of this document.
		/// </summary>
		public PDFViewerPreferences ViewerPreferences
		{
			get
			{
				return viewerPreferences;
			}
			set
			{
				if (viewerPreferences != value)
				{
					viewerPreferences = value;
					if (viewerPreferences != null)
					{
						this.File.Parser.DocumentCatalog.Dictionary.SetDictionary("/ViewerPreferences", viewerPreferences.Dictionary);
					}
					else
					{
						this.File.Parser.DocumentCatalog.Dictionary.Remove("/ViewerPreferences");
					}
				}
			}
		}
		/// <summary>
		/// Gets/Sets the document's display mode when this document is opened.
		/// </summary>
		public PDFDisplayMode DisplayMode
		{
			get
			{
				PDFDisplayMode displayMode = PDFDisplayMode.UseNone;
				try
				{
					// The leading slash of the name is stripped and the rest is parsed as an enum
					// name, ignoring case. Any parse failure, such as an unknown mode name, falls
					// back to UseNone.
					var pageMode = File.Parser.DocumentCatalog.Dictionary.GetString("/PageMode", "/UseNone").Substring(1); 
					displayMode = (PDFDisplayMode)Enum.Parse(typeof(PDFDisplayMode), pageMode, true);
				}
				catch{}
				return displayMode;
			}
			set
			{
				// The value is written only when it differs from what the getter reads. The enum
				// name, with a slash added in front, becomes the PDF name.
				if (DisplayMode != value)
				{
                    File.Parser.DocumentCatalog.Dictionary.SetName("/PageMode", "/" + value.ToString());
				}
			}
		}
		/// <summary>
		/// Gets/Sets the document's page layout.
		/// </summary>
		public PDFPageLayout PageLayout
		{
			get
			{
				PDFPageLayout pageLayout = PDFPageLayout.SinglePage;
				try
				{
					// Works the same way as DisplayMode, with a default of SinglePage when the
					// entry is missing or its name is not a PDFPageLayout value.
					string name = File.Parser.DocumentCatalog.Dictionary.GetString("/PageLayout", "/SinglePage").Substring(1);
					pageLayout = (PDFPageLayout)Enum.Parse(typeof(PDFPageLayout), name, true);
				}
				catch { }
				return pageLayout;
			}
			set
			{
				if (PageLayout != value)
				{
					File.Parser.DocumentCatalog.Dictionary.SetName("/PageLayout", "/" + value.ToString());
				}
			}
		}
		/// <summary>
		/// Gets the bookmarks of this document.
		/// </summary>
		public PDFBookmarkCollection Bookmarks
		{
			get
			{
				return bookmarks;
			}
		}
		/// <summary>
		/// Gets the attachments list of this document.
		/// </summary>
		public PDFDocumentAttachmentCollection Attachments
		{
			get
			{
				return attachments;
			}
		}
		/// <summary>
		/// Gets the java scripts list of this document.
		/// </summary>
		public PDFJavaScriptCollection JavaScripts
		{
			get
			{
				return javaScripts;
			}
		}
		/// <summary>
		/// Gets/Sets the document's open action.
		/// </summary>
		public PDFAction OpenAction
		{
			get
			{
				return openAction;
			}
			set
			{
				openAction = value;
				if (openAction != null)
				{
					// The action's dictionary is stored directly in the catalog, so later changes
					// to that action object show up in the saved /OpenAction.
					File.Parser.DocumentCatalog.Dictionary.SetDictionary("/OpenAction", openAction.Dictionary);
				}
				else
				{
					File.Parser.DocumentCatalog.Dictionary.Remove("/OpenAction");
				}
			}
		}
		/// <summary>
		/// Gets/Sets the document's "About to Close" action.
		/// </summary>
		public PDFJavaScriptAction BeforeCloseAction
		{
			get
			{
				return beforeCloseAction;
			}
			set
			{
				beforeCloseAction = value;
				// /WC is the document's will-close trigger key in the /AA dictionary. Setting null
				// removes it through SetAdditionalAction.
				this.SetAdditionalAction("/WC", beforeCloseAction);
			}
		}
		/// <summary>
		/// Gets/Sets the document's "About to Save" action.
		/// </summary>
		public PDFJavaScriptAction BeforeSaveAction
		{
			get
			{
				return beforeSaveAction;
			}
			set
			{
				beforeSaveAction = value;
				this.SetAdditionalAction("/WS", beforeSaveAction);
			}
		}
		/// <summary>
		/// Gets/Sets the document's "After Save" action.
		/// </summary>
		public PDFJavaScriptAction AfterSaveAction
		{
			get
			{
				return afterSaveAction;
			}
			set
			{
				afterSaveAction = value;
				this.SetAdditionalAction("/DS", afterSaveAction);
			}
		}
		/// <summary>
		/// Gets/Sets the document's "About to Print" action.
		/// </summary>
		public PDFJavaScriptAction BeforePrintAction
		{
			get
			{
				return beforePrintAction;
			}
			set
			{
				beforePrintAction = value;
				this.SetAdditionalAction("/WP", beforePrintAction);
			}
		}
		/// <summary>
		/// Gets/Sets the document's "After Print" action.
		/// </summary>
		public PDFJavaScriptAction AfterPrintAction
		{
			get
			{
				return afterPrintAction;
			}
			set
			{
				afterPrintAction = value;
				this.SetAdditionalAction("/DP", afterPrintAction);
			}
		}

		/// <summary>
		/// Creates a new page in this document.
		/// </summary>
		/// <returns>Page instance.</returns>
		public PDFPage AddPage()
		{
			PDFPage newPage;
			newPage = new PDFPage();
			// The page gets the document defaults at the time of this call, so changing PageSize
			// later does not resize pages that already exist.
			newPage.Width = PageWidth;
			newPage.Height = PageHeight;
			newPage.Orientation = PageOrientation;
			Pages.Add(newPage);
			return newPage;
		}
		/// <summary>
		/// Saves current state of document to specified file.
		/// </summary>
		/// <param name="fileName">Name of the file on the local drive.</param>
		public void Save(string fileName)
		{
			// FileMode.Create truncates an existing file, and FileShare.ReadWrite lets other
			// handles open it while the document is being written.
			using (FileStream fs = new FileStream(fileName, FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite))
			{
				this.SaveDocument(fileName, fs);
				fs.Flush();
				fs.Close();
			}
		}
		/// <summary>
		/// Saves current state of document to specified stream.
		/// </summary>
		/// <param name="stream">Stream instance to put content of this document into.</param>
		public void Save(Stream stream)
		{
			// No file name is passed. SaveDocument decides whether to buffer from the stream's
			// type alone.
			this.SaveDocument(null, stream);
		}
		/// <summary>
		/// Disposes all resources bound to this document.
		/// </summary>
		public void Dispose()
		{
			// Loading may leave attachments or javaScripts null, so they are cleared only when
			// present.
			pages.Clear();
			if (attachments != null)
			{
				attachments.Clear();
			}
			if (javaScripts != null)
			{
				javaScripts.Clear();
			}

			// All action references are dropped, but the catalog entries they were written to are
			// left in place.
			openAction = null;
			beforeCloseAction = null;
			beforePrintAction = null;
			afterPrintAction = null;
			beforeSaveAction = null;
			afterSaveAction = null;

			// Once the parser reference is gone, every member that goes through File.Parser throws
			// a NullReferenceException, so the document cannot be saved after Dispose.
			pdfFile = null;
		}
	}
}
