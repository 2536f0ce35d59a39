/*
 * Holds a region whose start and end are Int64 values, kept in base-class fields that start as
 * null and read as 0 until set. Setters skip values equal to the current one. RegionEnd stores its
 * value and notifies under the base drawing lock when one exists, while RegionStart stores and
 * notifies directly.
 */
using System;

namespace EvreRex.LineChart
{
    public class RegionLong : Region
    {
        public RegionLong()
            : base()
        { }

        public RegionLong(string Name)
            : base(Name)
        { }

        public virtual System.Int64 RegionStart
        {
            get
            {
                if (m_RegionStart == null)
                {
                    m_RegionStart = 0L;
                }
                return ((System.Int64)(m_RegionStart));
            }
            set
            {
                // Int64.Equals compares values, so setting the current value again returns early
                // without a notification.
                if (!RegionStart.Equals(value))
                {
                    m_RegionStart = value;
                    this.OnPropertyChanged("RegionStart");
                }
            }
        }

        protected virtual bool ShouldSerializeRegionStart()
        {
            // Zero is treated as unset: it is not serialized, and it is what ResetRegionStart
            // assigns.
            return (RegionStart != default(System.Int64));
        }

        protected virtual void ResetRegionStart()
        {
            RegionStart = default(System.Int64);
        }

        public virtual System.Int64 RegionEnd
        {
            get
            {
                if (m_RegionEnd == null)
                {
                    m_RegionEnd = 0L;
                }
                return ((System.Int64)(m_RegionEnd));
            }
            set
            {
                if (!RegionEnd.Equals(value))
                {
                    // A null lock object means no locking; otherwise finally releases the lock
                    // even if a PropertyChanged listener throws.
                    if (m_DrawingExclusiveLock != null)
                    {
                        System.Threading.Monitor.Enter(m_DrawingExclusiveLock);
                    }
                    try
                    {
                        m_RegionEnd = value;
                        this.OnPropertyChanged("RegionEnd");
                    }
                    finally
                    {
                        if (m_DrawingExclusiveLock != null)
                        {
                            System.Threading.Monitor.Exit(m_DrawingExclusiveLock);
                        }
                    }
                }
            }
        }

        protected virtual bool ShouldSerializeRegionEnd()
        {
            return (RegionEnd != default(System.Int64));
        }

        protected virtual void ResetRegionEnd()
        {
            RegionEnd = default(System.Int64);
        }

        /// <summary>
        /// Returns a new RegionLong made by the parameterless constructor, so no name or bounds are
        /// copied.
        /// </summary>
        internal override Region CreateInstance()
        {
            return new RegionLong();
        }
    }
}
