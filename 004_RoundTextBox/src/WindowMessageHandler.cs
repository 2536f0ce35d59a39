using System;
using System.Windows.Forms;

/// <summary>
/// Shaped like a native window procedure; p1 carries the message number.
/// </summary>
internal delegate IntPtr WindowMessageHandler(IntPtr p0, uint p1, IntPtr p2, IntPtr p3);
