/*
 * Wraps one native GDI+ region handle and forwards each region operation to a GdiPlusNative call
 * on that handle. Constructors either create the native region from a rectangle, path, serialized
 * data or HRGN, or adopt an existing handle, and store it through SetNativeRegion. Operations that
 * report a status pass it through SetStatus into lastStatus. GetLastStatus then shows the outcome
 * of the most recent such call, whatever kind of call it was. The handle is released in the
 * finalizer.
 */
namespace EvreRex.Common.Drawing
{
	using EvreRex.Common.Drawing.Native;

	public class RegionPlus
	{
		/// <summary>
		/// Status of the most recent native call recorded by SetStatus or a constructor;
		/// GetLastStatus clears it back to Ok.
		/// </summary>
		private GpStatus lastStatus;
		/// <summary>
		/// Native handle passed as the first argument of the GdiPlusNative calls here; being
		/// internal, code elsewhere in the assembly can read or replace it without going through
		/// SetNativeRegion.
		/// </summary>
		internal GpRegion NativeRegion;

		/// <summary>
		/// GdipCreateRegion builds an infinite region, one with no bounds; the creation status is
		/// kept in lastStatus.
		/// </summary>
		private RegionPlus()
		{
			GpRegion region;
			this.lastStatus = GdiPlusNative.GdipCreateRegion(out region);
			this.SetNativeRegion(region);
		}

		private RegionPlus(GpRect rect)
		{
			GpRegion region;
			this.lastStatus = GdiPlusNative.GdipCreateRegionRectI(ref rect, out region);
			this.SetNativeRegion(region);
		}

		private RegionPlus(GpRectF rect)
		{
			GpRegion region;
			this.lastStatus = GdiPlusNative.GdipCreateRegionRect(ref rect, out region);
			this.SetNativeRegion(region);
		}

		/// <summary>
		/// Adopts an existing handle without any native call, so lastStatus keeps its default; the
		/// new object owns the handle and its finalizer deletes it.
		/// </summary>
		private RegionPlus(GpRegion nativeRegion)
		{
			this.SetNativeRegion(nativeRegion);
		}

		/// <summary>
		/// regionData is read in the format GetData produces, and its full length is passed as the
		/// data size.
		/// </summary>
		private RegionPlus(byte[] regionData)
		{
			GpRegion region;
			this.lastStatus = GdiPlusNative.GdipCreateRegionRgnData(regionData, regionData.Length, out region);
			this.SetNativeRegion(region);
		}

		private RegionPlus(GraphicsPath path)
		{
			GpRegion region;
			this.lastStatus = GdiPlusNative.GdipCreateRegionPath(path.NativePath, out region);
			this.SetNativeRegion(region);
		}

		private RegionPlus(HRGN hRgn)
		{
			GpRegion region;
			this.lastStatus = GdiPlusNative.GdipCreateRegionHrgn(hRgn, out region);
			this.SetNativeRegion(region);
		}

		/// <summary>
		/// Copies the native region into a new handle owned by the returned object; the clone
		/// call's status is recorded on this instance, not on the copy.
		/// </summary>
		private RegionPlus Clone()
		{
			GpRegion region;
			this.SetStatus(GdiPlusNative.GdipCloneRegion(this.NativeRegion, out region));
			return new RegionPlus(region);
		}

		/// <summary>
		/// Complement replaces this region with the parts of the argument that lie outside it;
		/// region (0,0,10,10) complemented with rect (5,0,10,10) leaves (10,0,5,10).
		/// </summary>
		private GpStatus Complement(GpRect rect)
		{
			return this.SetStatus(GdiPlusNative.GdipCombineRegionRectI(this.NativeRegion, ref rect, RegionCombineMode.Complement));
		}

		private GpStatus Complement(GpRectF rect)
		{
			return this.SetStatus(GdiPlusNative.GdipCombineRegionRect(this.NativeRegion, ref rect, RegionCombineMode.Complement));
		}

		private GpStatus Complement(GraphicsPath path)
		{
			return this.SetStatus(GdiPlusNative.GdipCombineRegionPath(this.NativeRegion, path.NativePath, RegionCombineMode.Complement));
		}

		private GpStatus Complement(RegionPlus region)
		{
			return this.SetStatus(GdiPlusNative.GdipCombineRegionRegion(this.NativeRegion, region.NativeRegion, RegionCombineMode.Complement));
		}

		/// <summary>
		/// The comparison uses the given graphics' context; the native status goes to lastStatus,
		/// and the bool returned is whatever the call wrote, starting from false.
		/// </summary>
		private bool Equals(RegionPlus region, GraphicsPlus graphics)
		{
			bool result = false;
			this.SetStatus(GdiPlusNative.GdipIsEqualRegion(this.NativeRegion, region.NativeRegion, graphics.NativeGraphics, out result));
			return result;
		}

		/// <summary>
		/// Exclude removes the argument from this region: (0,0,10,10) minus (5,0,10,10) leaves
		/// (0,0,5,10).
		/// </summary>
		private GpStatus Exclude(GpRect rect)
		{
			return this.SetStatus(GdiPlusNative.GdipCombineRegionRectI(this.NativeRegion, ref rect, RegionCombineMode.Exclude));
		}

		private GpStatus Exclude(GpRectF rect)
		{
			return this.SetStatus(GdiPlusNative.GdipCombineRegionRect(this.NativeRegion, ref rect, RegionCombineMode.Exclude));
		}

		private GpStatus Exclude(GraphicsPath path)
		{
			return this.SetStatus(GdiPlusNative.GdipCombineRegionPath(this.NativeRegion, path.NativePath, RegionCombineMode.Exclude));
		}

		private GpStatus Exclude(RegionPlus region)
		{
			return this.SetStatus(GdiPlusNative.GdipCombineRegionRegion(this.NativeRegion, region.NativeRegion, RegionCombineMode.Exclude));
		}

		/// <summary>
		/// No other member of this class deletes the handle, so the native region lives until this
		/// object is collected.
		/// </summary>
		~RegionPlus()
		{
			GdiPlusNative.GdipDeleteRegion(this.NativeRegion);
		}

		/// <summary>
		/// Returns null when GdipCreateRegionHrgn reports a nonzero status; on success the new
		/// object owns the handle. Unlike the HRGN constructor, this path records no status.
		/// </summary>
		private RegionPlus FromHRGN(HRGN hRgn)
		{
			GpRegion region;
			if (GdiPlusNative.GdipCreateRegionHrgn(hRgn, out region) == 0)
			{
				RegionPlus result = new RegionPlus(region);
				if (result == null)
				{
					GdiPlusNative.GdipDeleteRegion(region);
					return result;
				}
				return result;
			}
			return null;
		}

		/// <summary>
		/// Bounds are measured in the coordinate space of the given graphics; the integer overload
		/// fills a GpRect and the float overload a GpRectF.
		/// </summary>
		private GpStatus GetBounds(out GpRect rect, GraphicsPlus graphics)
		{
			return this.SetStatus(GdiPlusNative.GdipGetRegionBoundsI(this.NativeRegion, graphics.NativeGraphics, out rect));
		}

		private GpStatus GetBounds(out GpRectF rect, GraphicsPlus graphics)
		{
			return this.SetStatus(GdiPlusNative.GdipGetRegionBounds(this.NativeRegion, graphics.NativeGraphics, out rect));
		}

		/// <summary>
		/// buffer.Length is passed as the capacity and sizeFilled receives the bytes written; size
		/// the buffer with GetDataSize first so the whole region fits.
		/// </summary>
		private GpStatus GetData(byte[] buffer, out uint sizeFilled)
		{
			return this.SetStatus(GdiPlusNative.GdipGetRegionData(this.NativeRegion, buffer, (uint) buffer.Length, out sizeFilled));
		}

		/// <summary>
		/// Byte count that GetData needs; check GetLastStatus to tell a failed query from a real
		/// size.
		/// </summary>
		private uint GetDataSize()
		{
			uint size = 0;
			this.SetStatus(GdiPlusNative.GdipGetRegionDataSize(this.NativeRegion, out size));
			return size;
		}

		/// <summary>
		/// The returned HRGN is a new GDI region created for the given graphics, and the caller is
		/// responsible for deleting it.
		/// </summary>
		private HRGN GetHRGN(GraphicsPlus graphics)
		{
			HRGN hRgn;
			this.SetStatus(GdiPlusNative.GdipGetRegionHRgn(this.NativeRegion, graphics.NativeGraphics, out hRgn));
			return hRgn;
		}

		/// <summary>
		/// Read-and-clear: after a failed Union, the first call returns that failure and a second
		/// call returns Ok until another call records a status.
		/// </summary>
		private GpStatus GetLastStatus()
		{
			GpStatus status = this.lastStatus;
			this.lastStatus = GpStatus.Ok;
			return status;
		}

		/// <summary>
		/// count goes in as the array capacity and comes back as the number of rectangles written;
		/// call GetRegionScansCount with the same matrix first to size rects. The matrix transforms
		/// the region before it is split into rectangles.
		/// </summary>
		private GpStatus GetRegionScans(Matrix matrix, GpRect[] rects, out int count)
		{
			count = rects.Length;
			return this.SetStatus(GdiPlusNative.GdipGetRegionScansI(this.NativeRegion, rects, ref count, matrix.NativeMatrix));
		}

		private GpStatus GetRegionScans(Matrix matrix, GpRectF[] rects, out int count)
		{
			count = rects.Length;
			return this.SetStatus(GdiPlusNative.GdipGetRegionScans(this.NativeRegion, rects, ref count, matrix.NativeMatrix));
		}

		private uint GetRegionScansCount(Matrix matrix)
		{
			uint count = 0;
			this.SetStatus(GdiPlusNative.GdipGetRegionScansCount(this.NativeRegion, out count, matrix.NativeMatrix));
			return count;
		}

		/// <summary>
		/// Intersect keeps only the overlap: (0,0,10,10) with (5,0,10,10) gives (5,0,5,10).
		/// </summary>
		private GpStatus Intersect(GpRect rect)
		{
			return this.SetStatus(GdiPlusNative.GdipCombineRegionRectI(this.NativeRegion, ref rect, RegionCombineMode.Intersect));
		}

		private GpStatus Intersect(GpRectF rect)
		{
			return this.SetStatus(GdiPlusNative.GdipCombineRegionRect(this.NativeRegion, ref rect, RegionCombineMode.Intersect));
		}

		private GpStatus Intersect(GraphicsPath path)
		{
			return this.SetStatus(GdiPlusNative.GdipCombineRegionPath(this.NativeRegion, path.NativePath, RegionCombineMode.Intersect));
		}

		private GpStatus Intersect(RegionPlus region)
		{
			return this.SetStatus(GdiPlusNative.GdipCombineRegionRegion(this.NativeRegion, region.NativeRegion, RegionCombineMode.Intersect));
		}

		private bool IsEmpty(GraphicsPlus graphics)
		{
			bool result = false;
			this.SetStatus(GdiPlusNative.GdipIsEmptyRegion(this.NativeRegion, graphics.NativeGraphics, out result));
			return result;
		}

		private bool IsInfinite(GraphicsPlus graphics)
		{
			bool result = false;
			this.SetStatus(GdiPlusNative.GdipIsInfiniteRegion(this.NativeRegion, graphics.NativeGraphics, out result));
			return result;
		}

		/// <summary>
		/// In this and the other IsVisible overloads, a null graphics is replaced by a
		/// default-constructed GpGraphics value.
		/// </summary>
		private bool IsVisible(GpPoint point, GraphicsPlus graphics)
		{
			bool result = false;
			this.SetStatus(GdiPlusNative.GdipIsVisibleRegionPointI(this.NativeRegion, point.X, point.Y, (graphics != null) ? graphics.NativeGraphics : new GpGraphics(), out result));
			return result;
		}

		private bool IsVisible(GpPointF point, GraphicsPlus graphics)
		{
			bool result = false;
			this.SetStatus(GdiPlusNative.GdipIsVisibleRegionPoint(this.NativeRegion, point.X, point.Y, (graphics != null) ? graphics.NativeGraphics : new GpGraphics(), out result));
			return result;
		}

		private bool IsVisible(GpRect rect, GraphicsPlus graphics)
		{
			bool result = false;
			this.SetStatus(GdiPlusNative.GdipIsVisibleRegionRectI(this.NativeRegion, rect.X, rect.Y, rect.Width, rect.Height, (graphics != null) ? graphics.NativeGraphics : new GpGraphics(), out result));
			return result;
		}

		private bool IsVisible(GpRectF rect, GraphicsPlus graphics)
		{
			bool result = false;
			this.SetStatus(GdiPlusNative.GdipIsVisibleRegionRect(this.NativeRegion, rect.X, rect.Y, rect.Width, rect.Height, (graphics != null) ? graphics.NativeGraphics : new GpGraphics(), out result));
			return result;
		}

		/// <summary>
		/// Empties the region in place, as MakeInfinite fills it in place; neither replaces the
		/// handle.
		/// </summary>
		private GpStatus MakeEmpty()
		{
			return this.SetStatus(GdiPlusNative.GdipSetEmpty(this.NativeRegion));
		}

		private GpStatus MakeInfinite()
		{
			return this.SetStatus(GdiPlusNative.GdipSetInfinite(this.NativeRegion));
		}

		private void SetNativeRegion(GpRegion nativeRegion)
		{
			this.NativeRegion = nativeRegion;
		}

		/// <summary>
		/// Returns its argument so each wrapper can record the status and pass it on in one
		/// expression.
		/// </summary>
		private GpStatus SetStatus(GpStatus status)
		{
			this.lastStatus = status;
			return status;
		}

		/// <summary>
		/// Shifts the region by dx and dy; the int and float overloads call the integer and real
		/// native variants.
		/// </summary>
		private GpStatus Translate(int dx, int dy)
		{
			return this.SetStatus(GdiPlusNative.GdipTranslateRegionI(this.NativeRegion, dx, dy));
		}

		private GpStatus Translate(float dx, float dy)
		{
			return this.SetStatus(GdiPlusNative.GdipTranslateRegion(this.NativeRegion, dx, dy));
		}

		/// <summary>
		/// Union adds the argument: (0,0,10,10) with (5,0,10,10) covers (0,0,15,10).
		/// </summary>
		private GpStatus Union(GpRect rect)
		{
			return this.SetStatus(GdiPlusNative.GdipCombineRegionRectI(this.NativeRegion, ref rect, RegionCombineMode.Union));
		}

		private GpStatus Union(GpRectF rect)
		{
			return this.SetStatus(GdiPlusNative.GdipCombineRegionRect(this.NativeRegion, ref rect, RegionCombineMode.Union));
		}

		private GpStatus Union(GraphicsPath path)
		{
			return this.SetStatus(GdiPlusNative.GdipCombineRegionPath(this.NativeRegion, path.NativePath, RegionCombineMode.Union));
		}

		private GpStatus Union(RegionPlus region)
		{
			return this.SetStatus(GdiPlusNative.GdipCombineRegionRegion(this.NativeRegion, region.NativeRegion, RegionCombineMode.Union));
		}

		/// <summary>
		/// Xor keeps what lies in exactly one of the two: (0,0,10,10) with (5,0,10,10) leaves
		/// (0,0,5,10) and (10,0,5,10).
		/// </summary>
		private GpStatus Xor(GpRect rect)
		{
			return this.SetStatus(GdiPlusNative.GdipCombineRegionRectI(this.NativeRegion, ref rect, RegionCombineMode.Xor));
		}

		private GpStatus Xor(GpRectF rect)
		{
			return this.SetStatus(GdiPlusNative.GdipCombineRegionRect(this.NativeRegion, ref rect, RegionCombineMode.Xor));
		}

		private GpStatus Xor(GraphicsPath path)
		{
			return this.SetStatus(GdiPlusNative.GdipCombineRegionPath(this.NativeRegion, path.NativePath, RegionCombineMode.Xor));
		}

		private GpStatus Xor(RegionPlus region)
		{
			return this.SetStatus(GdiPlusNative.GdipCombineRegionRegion(this.NativeRegion, region.NativeRegion, RegionCombineMode.Xor));
		}
	}
}
