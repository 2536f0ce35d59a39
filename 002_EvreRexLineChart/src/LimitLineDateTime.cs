/*
 * A limit line whose value is a DateTime, stored boxed in the base class. Its LimitValue property
 * locks and notifies the same way the base setters do.
 */
using System.Drawing;

namespace EvreRex.LineChart
{
    using System;

    public class LimitLineDateTime : LimitLine
    {
        public LimitLineDateTime()
        {
        }

        public LimitLineDateTime(DateTime limitValue)
        {
            this.LimitValue = limitValue;
            // The base fields already hold these values, so the Color and Width setters see no
            // change and raise nothing.
            this.Color = ChartDefaults.DefaultColor;
            this.Width = 3;
        }

        public LimitLineDateTime(DateTime limitValue, Color aColor, int aWidth)
        {
            this.LimitValue = limitValue;
            this.Color = aColor;
            this.Width = aWidth;
        }

        public virtual DateTime LimitValue
        {
            get
            {
                // A null store is replaced with default(DateTime), so the unboxing cast below
                // never sees null. Reading can therefore change stored state.
                if (this.GetLimitValue() == null)
                {
                    base.SetLimitValue(new DateTime());
                }
                return (DateTime)base.GetLimitValue();
            }
            set
            {

                // The comparison goes through the getter, so setting default(DateTime) on a new
                // line stores the default and raises no event.
                if (this.LimitValue != value)
                {
                    object drawingLock = this.m_DrawingExclusiveLock;
                    if (drawingLock != null)
                    {
                        System.Threading.Monitor.Enter(drawingLock);
                    }
                    try
                    {
                        base.SetLimitValue(value);
                        base.OnPropertyChanged("LimitValue");
                    }
                    finally
                    {
                        if (drawingLock != null)
                        {
                            System.Threading.Monitor.Exit(drawingLock);
                        }
                    }
                }
            }
        }

        protected virtual bool ShouldSerializeLimitValue()
        {
            return (this.LimitValue != new DateTime());
        }

        protected virtual void ResetLimitValue()
        {
            this.LimitValue = new DateTime();
        }
    }
}
