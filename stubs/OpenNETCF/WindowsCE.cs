// Stand-in for OpenNETCF.WindowsCE (DateTimeHelper, TimeZoneInformation, TimeZoneCollection,
// DeviceStatusMonitor) of the OpenNETCF Smart Device Framework, with only the members VALRETRO
// calls. Setting the clock changes only this program's own offset, never the machine's clock.
using System;
using System.Collections.Generic;

namespace OpenNETCF.WindowsCE
{
    /// <summary>
    /// The device clock. Off the device the clock is the machine's, moved by an offset that
    /// setting LocalTime keeps for this process.
    /// </summary>
    public static class DateTimeHelper
    {
        private static TimeSpan offset = TimeSpan.Zero;

        /// <summary>
        /// The local time of the device clock; setting it moves the clock to the given time.
        /// </summary>
        public static DateTime LocalTime
        {
            get { return DateTime.Now + offset; }
            set { offset = value - DateTime.Now; }
        }
    }

    /// <summary>
    /// A time zone; a new one is the zone the clock runs in.
    /// </summary>
    public class TimeZoneInformation
    {
        private readonly TimeZoneInfo zone;

        /// <summary>
        /// The current time zone.
        /// </summary>
        public TimeZoneInformation() : this(TimeZoneInfo.Local) { }

        internal TimeZoneInformation(TimeZoneInfo zone)
        {
            this.zone = zone;
        }

        /// <summary>
        /// The zone's display name.
        /// </summary>
        public override string ToString()
        {
            return zone.DisplayName;
        }
    }

    /// <summary>
    /// The time zones the system knows, once Initialize has filled it.
    /// </summary>
    public class TimeZoneCollection : List<TimeZoneInformation>
    {
        /// <summary>
        /// Fills the collection with the system's time zones.
        /// </summary>
        public void Initialize()
        {
            Clear();
            foreach (TimeZoneInfo zone in TimeZoneInfo.GetSystemTimeZones())
                Add(new TimeZoneInformation(zone));
        }
    }

    /// <summary>
    /// Watches the device's storage and power notifications; off the device there are none.
    /// </summary>
    public class DeviceStatusMonitor
    {
    }
}
