/*
 * Holds a region whose start and end are DateTime values, kept in base-class fields that stay null
 * until first read. Each getter turns a null field into the default DateTime before returning it.
 * Each setter ignores a value equal to the current one; otherwise it stores the value and raises a
 * change notification, holding the base drawing lock when there is one. The ShouldSerialize and
 * Reset pairs treat the default value as unset.
 */
using System;

namespace EvreRex.LineChart
{
    public class RegionDateTime : Region
    {
        public RegionDateTime()
            : base()
        { }

        public RegionDateTime(string Name)
            : base(Name)
        { }

        public virtual System.DateTime RegionStart
        {
            get
            {
                // Reading fills a null field with DateTime.MinValue, so the cast below never meets
                // null.
                if (m_RegionStart == null)
                {
                    m_RegionStart = default(System.DateTime);
                }
                return ((System.DateTime)(m_RegionStart));
            }
            set
            {
                // The comparison runs before the lock is taken, so an unchanged value returns
                // without locking or notifying.
                if (!RegionStart.Equals(value))
                {
                    if (m_DrawingExclusiveLock != null)
                    {
                        // The lock covers both the store and the notification, and the finally
                        // block releases it even if a listener throws; a null lock object skips
                        // locking entirely.
                        System.Threading.Monitor.Enter(m_DrawingExclusiveLock);
                    }
                    try
                    {
                        m_RegionStart = value;
                        this.OnPropertyChanged("RegionStart");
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

        protected virtual bool ShouldSerializeRegionStart()
        {
            // A start equal to DateTime.MinValue is not serialized, and ResetRegionStart restores
            // that same value.
            return (RegionStart != default(System.DateTime));
        }

        protected virtual void ResetRegionStart()
        {
            RegionStart = default(System.DateTime);
        }

        public virtual System.DateTime RegionEnd
        {
            get
            {
                if (m_RegionEnd == null)
                {
                    m_RegionEnd = default(System.DateTime);
                }
                return ((System.DateTime)(m_RegionEnd));
            }
            set
            {
                if (!RegionEnd.Equals(value))
                {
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
            return (RegionEnd != default(System.DateTime));
        }

        protected virtual void ResetRegionEnd()
        {
            RegionEnd = default(System.DateTime);
        }

        /// <summary>
        /// Builds a new instance of the same concrete type through the parameterless constructor,
        /// so no name or bounds carry over.
        /// </summary>
        internal override Region CreateInstance()
        {
            return new RegionDateTime();
        }
    }
}
