using System;

namespace GARSALIX.Components.PDF4NET.IO
{

	/// <summary>
	/// Sliding window of bytes used while inflating compressed data.
	/// </summary>
	class InputWindow
	{
		/// <summary>
		/// Initialize the InputWindow to a sliding window of 32768 bytes.
		/// </summary>
        public InputWindow() { }
        private static int WindowSize = 32768;
        /// <summary>
        /// The size is a power of two, so "&amp; WindowMask" wraps any position into 0..32767;
        /// 32768 &amp; 32767 gives 0.
        /// </summary>
        private static int WindowMask = WindowSize - 1;
		/// <summary>
		/// Sliding window of bytes of length 0x8000 (32768).
		/// </summary>
		private byte[] window = new byte[WindowSize];

		/// <summary>
		/// The actual position in sliding window.
		/// </summary>
		private int windowEnd;

		/// <summary>
		/// No of elements in sliding window which are still holding data.
		/// </summary>
		private int windowFilled;

		/// <summary>
		/// Appends a new byte to InputWindow.
		/// </summary>
		/// <param name="value">
		/// The byte that will be appended to InputWindow.
		/// </param>
        public void Write(int value)
		{
			if (windowFilled++ == WindowSize)
				throw new InvalidOperationException ("Window full");

			window[windowEnd++] = (byte) value;
			windowEnd &= WindowMask;
		}

		/// <summary>
		/// Copies bytes already in the window to its end, one at a time, wrapping around the window.
		/// </summary>
		/// <param name="repStart">
		/// The position in the window from which the bytes are copied.
		/// </param>
		/// <param name="length">
		/// The number of bytes that will be appended.
		/// </param>
		/// <param name="distance">
		/// The distance back from the end of the window.
		/// </param>
		private void SlowRepeat(int repStart, int length, int distance)
		{
			while (length-- > 0)
			{
				window[windowEnd++] = window[repStart++];
				windowEnd &= WindowMask;
				repStart &= WindowMask;
			}
		}

		/// <summary>
		/// Used for 'copying' an existing window.
		/// </summary>
		/// <param name="length">
		/// The number of bytes that will be appended to the algorithm's window.
		/// </param>
		/// <param name="distance">
		/// Offset in the <b>already</b> existing window.
		/// </param>
        public void Repeat(int length, int distance)
		{
			if ((windowFilled += length) > WindowSize)
				throw new InvalidOperationException ("Window full");

			// Subtraction binds tighter than &, so a distance reaching before the start wraps
			// back; windowEnd 10 and distance 20 give 32758.
			int copyStart = windowEnd - distance & WindowMask;     // We are doing & with WindowMask to keep copyStart in the range 0..WindowMask
			int copyEnd = WindowSize - length;               // No of bytes that will fit in the current window w/o 'wrapping' around

			// Array.Copy is used only when neither the source run nor the destination run reaches
			// the end of the buffer.
			if (copyStart <= copyEnd && windowEnd < copyEnd)
			{
				// When length exceeds distance, the source overlaps bytes still being written, so
				// a byte-at-a-time copy repeats them; distance 1 and length 4 write the last byte
				// four times.
				if (length <= distance)
				{       // No problems with overlapping
					System.Array.Copy (window, copyStart, window, windowEnd, length);
					windowEnd += length;
				}
				else
				{               // Overlapping problems
					while (length-- > 0) // Slow copy
						window[windowEnd++] = window[copyStart++];
				}
			}
			else
				SlowRepeat (copyStart, length, distance);
		}

		/// <summary>
		/// Copies stored bytes from the inflater's source into the window.
		/// </summary>
		public int CopyStored(InflaterInput input, int length)
		{
			length = Math.Min (Math.Min (length, WindowSize - windowFilled), input.AvailableBytes);
			int readBytes, len = WindowSize - windowEnd;
			// The read is split at the end of the buffer, and the second part is read only if the
			// first came back full.
			if (length > len)
			{
				readBytes = input.CopyBytes (window, windowEnd, len);
				if (readBytes == len)
					readBytes += input.CopyBytes (window, 0, length - len);
			}
			else
				readBytes = input.CopyBytes (window, windowEnd, length);
			windowEnd = windowEnd + readBytes & WindowMask;
			windowFilled += readBytes;
			return readBytes;
		}

		/// <summary>
		/// Copy dictionary to window to use as the initial window.
		/// </summary>
		/// <param name="dictionary">
		/// Source dictionary.
		/// </param>
		/// <param name="offset">
		/// Offset in the source dictionary.
		/// </param>
		/// <param name="length">
		/// Length of dictionary.
		/// </param>
		public void CopyDict(byte[] dictionary, int offset, int length)
		{
			if (windowFilled > 0)
				throw new System.InvalidOperationException ();
			// Only the last 32768 dictionary bytes are kept; a 40000-byte dictionary is read from
			// offset + 7232.
			if (length > WindowSize)
			{
				offset += length - WindowSize;
				length = WindowSize;
			}

			System.Array.Copy (dictionary, offset, window, 0, length);
			// windowFilled stays 0, so CopyOutput never hands these bytes out, but Repeat can
			// still copy from them.
			windowEnd = length & WindowMask;
		}

		/// <summary>
		/// Get no of allowed bytes. Can be negative.
		/// </summary>
		public int GetFreeSpace()
		{
			return WindowSize - windowFilled;
		}

		/// <summary>
		/// Get no of bytes in window
		/// </summary>
		public int GetAvailable()
		{
			return windowFilled;
		}

		/// <summary>
		/// Copies up to <i>length</i> bytes from the window into <i>output</i>, beginning at <i>offset</i>.
		/// </summary>
		public int CopyOutput(byte[] output, int offset, int length)
		{
			int beginning = windowEnd;
			if (length > windowFilled)
				length = windowFilled;
			else
				beginning = windowEnd - windowFilled + length & WindowMask;

			int toReturn = length;

			// beginning marks where the copied bytes end. A positive copyEnd means they wrap, so
			// the first copyEnd bytes come from the buffer's tail. With windowEnd 100 and 300
			// bytes filled, 200 bytes come from 32568 and 100 from 0.
			int copyEnd = length - beginning;
			if (copyEnd > 0)
			{
				System.Array.Copy (window, WindowSize - copyEnd, output, offset, copyEnd);
				offset += copyEnd;
				length = beginning;
			}
			System.Array.Copy (window, beginning - length, output, offset, length);
			windowFilled -= toReturn;
			if (windowFilled < 0)
				throw new InvalidOperationException ();
			return toReturn;
		}

		/// <summary>
		/// Resets the window to the initial state.
		/// </summary>
		public void Reset()
		{
			// Only the counters are cleared; the old bytes stay in the buffer.
			windowFilled = windowEnd = 0;
		}
	}
}
