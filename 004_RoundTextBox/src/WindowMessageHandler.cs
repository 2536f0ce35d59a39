using System;
using System.Windows.Forms;

/// <summary>
/// Shaped like a native window procedure; msg carries the message number.
/// </summary>
internal delegate IntPtr WindowMessageHandler(IntPtr hWnd, uint msg, IntPtr wParam, IntPtr lParam);
