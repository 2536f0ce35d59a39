/*
 * Holds a region whose start and end are float values, kept in base-class fields that start as
 * null and read as 0 until set. Setters ignore a value equal to the current one. RegionEnd stores
 * its value and notifies under the base drawing lock when one is present, while RegionStart stores
 * and notifies directly.
 */
using System;

namespace EvreRex.LineChart
{
    public class RegionFloat : Region
    {
        public RegionFloat()
            : base()
        { }

        public RegionFloat(string Name)
            : base(Name)
        { }

        public virtual System.Single RegionStart
        {
            get
            {
                if (m_RegionStart == null)
                {
                    m_RegionStart = 0f;
                }
                return ((System.Single)(m_RegionStart));
            }
            set
            {
                // This uses float !=, so assigning NaN raises the notification every time, because
                // NaN never equals itself.
                if (RegionStart != value)
                {
                    m_RegionStart = value;
                    this.OnPropertyChanged("RegionStart");
                }
            }
        }

        protected virtual bool ShouldSerializeRegionStart()
        {
            // Zero counts as unset: it is not serialized, and it is the value the Reset method
            // assigns.
            return (RegionStart != default(System.Single));
        }

        protected virtual void ResetRegionStart()
        {
            RegionStart = default(System.Single);
        }

        public virtual System.Single RegionEnd
        {
            get
            {
                if (m_RegionEnd == null)
                {
                    m_RegionEnd = 0f;
                }
                return ((System.Single)(m_RegionEnd));
            }
            set
            {
                if (RegionEnd != value)
                {
                    // With a null lock object the store and notification run unlocked; otherwise
                    // finally releases the lock even if a listener throws.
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
            return (RegionEnd != default(System.Single));
        }

        protected virtual void ResetRegionEnd()
        {
            RegionEnd = default(System.Single);
        }

        /// <summary>
        /// Returns a fresh instance of the same concrete type through the parameterless
        /// constructor, carrying over no name or bounds.
        /// </summary>
        internal override Region CreateInstance()
        {
            return new RegionFloat();
        }
    }
}
