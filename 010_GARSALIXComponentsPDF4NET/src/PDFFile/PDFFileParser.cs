/*
 * Writes a complete PDF file into a save session: the header, the indirect objects, the
 * cross-reference table and the trailer. The constructor builds a catalog whose /Pages node starts
 * empty, and callers may attach a document information object before saving. Save runs three
 * passes in a fixed order. The object pass numbers and writes the objects and returns the /Size
 * count, the xref pass records where the table begins, and the trailer pass writes that position
 * after startxref; the encryption dictionary and document ID are fields shared across these
 * passes.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.IO;
using System.Globalization;
using GARSALIX.Components.PDF4NET.Cos;
using GARSALIX.Components.PDF4NET.Security;
using System.Security.Cryptography;

namespace GARSALIX.Components.PDF4NET.PDFFile
{
	/// <summary>
	/// Holds the document catalog and information and writes them to a PDF file.
	/// </summary>
	internal class PDFFileParser
	{
		/// <summary>
		/// Stream offset where the "xref" keyword begins; set by the cross-reference pass and
		/// written after startxref in the trailer.
		/// </summary>
		long tailer_position;
		/// <summary>
		/// Written twice into the trailer /ID array, and handed to the security manager before it
		/// is initialized.
		/// </summary>
		byte[] document_id;		

		PDFCosObject documentInformation;
		/// <summary>
		/// Reset to null at the start of each object pass, so the xref and trailer passes reference
		/// it only when the current save supplied a security manager.
		/// </summary>
		PDFCosObject encryptDict;
		CosCatalogObject documentCatalog;

		/// <summary>
		/// Constructor.
		/// </summary>
		internal PDFFileParser()
		{
			// The page tree root starts with /Count 0 and an empty /Kids array.
			PDFCosObject pages = new PDFCosObject();
			pages.Dictionary.SetName("/Type", "/Pages");
			pages.Dictionary.SetInteger("/Count", 0);
			pages.Dictionary.SetArray("/Kids", new PDFArray());

			documentCatalog = new CosCatalogObject();
			documentCatalog.Dictionary.SetName("/Type", "/Catalog");
			// Stored as a name with a leading slash; Save strips the first character to get the
			// header version.
			documentCatalog.Dictionary.SetName("/Version", "/1.4");
			documentCatalog.Dictionary.SetCosObject("/Pages", pages);
		}

		/// <summary>
		/// Gets or sets document information.
		/// </summary>
		internal PDFCosObject DocumentInformation
		{
			get {return documentInformation;}
			set {documentInformation = value;}
		}

		/// <summary>
		/// Gets the document catalog.
		/// </summary>
		internal PDFCosObject DocumentCatalog
		{
			get { return documentCatalog; }
		}						

		/// <summary>
		/// Saves the document to the writer.
		/// </summary>
		internal void SaveAsync(CosSaveSession writer, PDFSecurityManager security, byte[] docID)
		{
			Save(writer, security, docID);
		}

		/// <summary>
		/// Saves the document to the writer.
		/// </summary>
		private void Save(CosSaveSession writer, PDFSecurityManager security, byte[] docID)
		{
			// Without a supplied ID, a random 16-byte one is generated.
			this.document_id = (docID != null) ? docID : GenerateDocumentID();
			if (security != null)
			{
				security.DocumentID = this.document_id;
				// The document ID is assigned before Initialize so it is already in place when
				// encryption is set up.
				security.Initialize((byte[])null);
			}

			// Determine the output version
			bool append_xref_table = false;
			// Example: "/1.4" becomes "1.4"; a missing /Version falls back to the same default.
			string version = this.documentCatalog.Dictionary.GetString("/Version", "/1.4").Substring(1);
			byte[] ver = PDFHelper.GetPdfHeader(version);
			writer.DestinationStream.Write(ver, 0, ver.Length);
			if (append_xref_table)
				writer.Xref = new Dictionary<long, long>();
			// The passes must run in this order: the trailer needs the size from the object pass
			// and the position recorded by the xref pass.
			long size = Save(writer, security);
			Save(writer, size);
			Save(writer.DestinationStream, size, append_xref_table);
		}

		/// <summary>
		/// Saves the document objects to the writer and returns the size of the cross reference table.
		/// </summary>
		private long Save(CosSaveSession writer, PDFSecurityManager security)
		{
			// When encryption is used, its dictionary takes object number 1.
			long size = 1; // object 0 is the head of the free objects list
			this.encryptDict = null;			
			if (security != null)
			{
				encryptDict = security.CreateEncryptionDictionary();				
				encryptDict.ObjectID = size;
				encryptDict.Save(writer, null, size);
				size += 1;
			}			
			if (documentInformation != null)
			{
				// A full save numbers and writes the info object; an incremental save writes it
				// only when Modified and keeps its existing ObjectID.
				if ((documentInformation.Modified && writer.IsIncrementalUpdate) || !writer.IsIncrementalUpdate)
				{
					if(!writer.IsIncrementalUpdate)
						size = documentInformation.AssignObjectID(writer, size);
					documentInformation.Save(writer, security, documentInformation.ObjectID);
				}
			}			
			// The value returned here becomes the /Size written in the trailer.
			size = documentCatalog.AssignObjectID(writer, size);
			documentCatalog.Save(writer, security, size);
			return size;
		}

		/// <summary>
		/// Writes the cross reference table.
		/// </summary>
		private void Save(CosSaveSession writer, long size)
		{
			long freeObjNum = 0;
			string xref = "";
			if(!writer.IsIncrementalUpdate)
			{
				// A full save writes one subsection from object 0 with size entries, starting with
				// the free-list head entry at generation 65535.
				xref = string.Format(CultureInfo.InvariantCulture, "xref\n{0} {1}\n0000000000 65535 f \n", freeObjNum, size);
			}
			else
			{
				// An incremental save starts with a subsection holding only entry 0; the changed
				// objects follow as subsections built below.
				xref = string.Format(CultureInfo.InvariantCulture, "xref\n0 1\n0000000000 65535 f \n", freeObjNum, size);
			}

			this.tailer_position = writer.DestinationStream.Position;
			byte[] buff_xref = Encoding.ASCII.GetBytes(xref);
			writer.DestinationStream.Write(buff_xref, 0, buff_xref.Length);
			if (encryptDict != null)
			{
				encryptDict.SaveXref(writer);
			}
			if (documentInformation != null)
			{
				if ((documentInformation.Modified && writer.IsIncrementalUpdate) || !writer.IsIncrementalUpdate)
				{
					documentInformation.SaveXref(writer);
				}
			}
			documentCatalog.SaveXref(writer);

			// Build cross reference table
			StringBuilder xrefRecord = new StringBuilder();
			if (writer.IsIncrementalUpdate)
			{
				// The Xref keys are object numbers, sorted so consecutive numbers can be grouped
				// into subsections.
				long[] offsets = new long[writer.Xref.Count];
				writer.Xref.Keys.CopyTo(offsets, 0);
				Array.Sort(offsets);

				long start_obj_num;
				long items_number;

				start_obj_num = 0; items_number = 0;
				for (int x1 = 0; x1 < offsets.Length; ++x1)
				{
					start_obj_num = offsets[x1];
					items_number = 1;
					// Also advances x1, so the outer loop resumes after the run. Example: keys 3,
					// 4, 5, 9 give "3 3" followed by three entries, then "9 1" followed by one
					// entry.
					for (int y1 = x1 + 1;
						 y1 < offsets.Length && (offsets[y1] - offsets[x1]) == 1;
						 ++y1, ++x1)
					{
						items_number += 1;
					}

					xrefRecord.AppendFormat(CultureInfo.InvariantCulture,"{0} {1}\n", start_obj_num, items_number);
					for (int y2 = 0; y2 < items_number; ++y2)
					{
						// Each entry prints the recorded offset as ten zero-padded digits with
						// generation 0.
						xrefRecord.AppendFormat(CultureInfo.InvariantCulture, "{0:0000000000} 00000 n \n", writer.Xref[start_obj_num + y2]);
					}
				}
				buff_xref = Encoding.ASCII.GetBytes(xrefRecord.ToString());
				writer.DestinationStream.Write(buff_xref, 0, buff_xref.Length);
			}			
		}

		/// <summary>
		/// Constructs and stores trailer
		/// </summary>
		private void Save(Stream writer, long size, bool append_xref_table)
		{
			string encryptDictID = ""; 
			string docInfoID = ""; 
			string oldTrailer = "";
			
			if (encryptDict != null)
			{
				// The /Encrypt and /Info entries appear only when those objects exist.
				encryptDictID = string.Format(CultureInfo.InvariantCulture, "/Encrypt {0} 0 R\n", encryptDict.ObjectID);
			}
			
			if (documentInformation != null)
			{
				docInfoID = string.Format(CultureInfo.InvariantCulture, "/Info {0} 0 R\n", documentInformation.ObjectID);
			}

			string hexDocumentID = CommonMethods.ToHexLiteral(this.document_id);
			// The hex ID fills both elements of the /ID array.
			string trailer = string.Format(CultureInfo.InvariantCulture, "trailer\n<<\n/Size {0}\n/Root {1} 0 R\n{4}{5}{6}/ID [{3}{3}]\n>>\nstartxref\n{2}\n%%EOF", size, documentCatalog.ObjectID, tailer_position, hexDocumentID, encryptDictID, docInfoID, oldTrailer);
			byte[] buff_trailer = Encoding.ASCII.GetBytes(trailer);
			writer.Write(buff_trailer, 0, buff_trailer.Length);
		}

		private byte[] GenerateDocumentID()
		{
			// Fills the 16 bytes from a cryptographic random source.
			RandomNumberGenerator rng = new RNGCryptoServiceProvider();
			byte[] seed = new byte[16];
			rng.GetBytes(seed);
			return seed;
		}
	}
}
