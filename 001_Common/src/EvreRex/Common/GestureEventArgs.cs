/*
 * Event data for a gesture: a Handled flag, a location and two integers passed through unchanged.
 * Both constructors set all four values through the public properties, one from a Point and one
 * from separate coordinates.
 */
namespace EvreRex.Common
{
	using System;
	using System.Drawing;

	public class GestureEventArgs : EventArgs
	{
		private bool handled;
		private Point location;
		private int additionalArgsHigh;
		private int additionalArgsLow;

		public GestureEventArgs(bool handled, Point location, int additionalArgsHigh, int additionalArgsLow)
		{
			this.Handled = handled;
			this.Location = location;
			this.AdditionalArgsHigh = additionalArgsHigh;
			this.AdditionalArgsLow = additionalArgsLow;
		}

		public GestureEventArgs(bool handled, int locationX, int locationY, int additionalArgsHigh, int additionalArgsLow)
		{
			this.Handled = handled;
			this.Location = new Point(locationX, locationY);
			this.AdditionalArgsHigh = additionalArgsHigh;
			this.AdditionalArgsLow = additionalArgsLow;
		}

		/// <summary>
		/// Settable after construction, so a handler can mark the gesture as handled for code that
		/// reads the same instance later.
		/// </summary>
		public bool Handled
		{
			get
			{
				return this.handled;
			}
			set
			{
				this.handled = value;
			}
		}

		public Point Location
		{
			get
			{
				return this.location;
			}
			set
			{
				this.location = value;
			}
		}

		/// <summary>
		/// Stored as given; this class neither packs nor interprets the high and low values.
		/// </summary>
		public int AdditionalArgsHigh
		{
			get
			{
				return this.additionalArgsHigh;
			}
			set
			{
				this.additionalArgsHigh = value;
			}
		}

		public int AdditionalArgsLow
		{
			get
			{
				return this.additionalArgsLow;
			}
			set
			{
				this.additionalArgsLow = value;
			}
		}
	}
}
