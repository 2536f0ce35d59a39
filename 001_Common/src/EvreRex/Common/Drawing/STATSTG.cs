using System;
using System.Runtime.InteropServices;

namespace EvreRex.Common.Drawing
{
	/// <summary>
	/// Statistics about an open storage or stream object.
	/// </summary>
	[StructLayout(LayoutKind.Sequential, CharSet = CharSet.Unicode)]
	public struct STATSTG
	{
		/// <summary>
		/// Name of the object.
		/// </summary>
		[MarshalAs(UnmanagedType.LPWStr)]
		public string pwcsName;
		/// <summary>
		/// Type of the object.
		/// </summary>
		public int type;
		/// <summary>
		/// Size of the object in bytes.
		/// </summary>
		public long cbSize;
		/// <summary>
		/// Last modification time.
		/// </summary>
		public EvreRex.Common.Drawing.Native.FILETIME mtime;
		/// <summary>
		/// Creation time.
		/// </summary>
		public EvreRex.Common.Drawing.Native.FILETIME ctime;
		/// <summary>
		/// Last access time.
		/// </summary>
		public EvreRex.Common.Drawing.Native.FILETIME atime;
		/// <summary>
		/// Access mode.
		/// </summary>
		public int grfMode;
		/// <summary>
		/// Supported lock types.
		/// </summary>
		public int grfLocksSupported;
		/// <summary>
		/// Class identifier.
		/// </summary>
		public Guid clsid;
		/// <summary>
		/// State bits.
		/// </summary>
		public int grfStateBits;
		/// <summary>
		/// Reserved.
		/// </summary>
		public int reserved;
	}
}
