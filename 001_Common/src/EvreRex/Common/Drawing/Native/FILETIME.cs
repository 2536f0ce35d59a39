using System.Drawing.Imaging;
using System.Runtime.InteropServices;

namespace EvreRex.Common.Drawing.Native
{
    /// <summary>
	/// Contains a 64-bit value representing the number of 100-nanosecond intervals since January 1, 1601 (UTC).
	/// </summary>
    public struct FILETIME
    {
        /// <summary>
        /// Specifies the low 32 bits of the FILETIME.
        /// </summary>
        public int dwLowDateTime;
        /// <summary>
        /// Specifies the high 32 bits of the FILETIME.
        /// </summary>
        public int dwHighDateTime;
    }
}
