/*
 * A limit line whose value is a long, stored boxed in the base class. The getter supplies 0 when
 * nothing is stored, and the setter changes the value under the drawing lock and raises
 * LimitValue.
 */
using System.Drawing;

namespace EvreRex.LineChart
{
    public class LimitLineLong : LimitLine
    {
        public LimitLineLong()
        {
        }

        public LimitLineLong(long limitValue)
        {
            this.LimitValue = limitValue;
            this.Color = ChartDefaults.DefaultColor;
            this.Width = 3;
        }

        public LimitLineLong(long limitValue, Color aColor, int aWidth)
        {
            this.LimitValue = limitValue;
            this.Color = aColor;
            this.Width = aWidth;
        }

        public virtual long LimitValue
        {
            get
            {
                if (this.GetLimitValue() == null)
                {
                    // The literal is 0L, not 0, because the getter unboxes with (long) and that
                    // cast fails on a boxed int.
                    base.SetLimitValue(0L);
                }
                return (long)base.GetLimitValue();
            }
            set
            {
                // Compared through the getter, so assigning 0 to a new line stores the zero and
                // raises nothing.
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
            return (this.LimitValue != 0L);
        }

        protected virtual void ResetLimitValue()
        {
            this.LimitValue = 0L;
        }
    }
}
