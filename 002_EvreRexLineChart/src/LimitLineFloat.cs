/*
 * A limit line whose value is a float, kept boxed in the base class. Reading fills in zero when
 * nothing is stored, and a change takes the drawing lock and raises LimitValue.
 */
using System.Drawing;

namespace EvreRex.LineChart
{
    public class LimitLineFloat : LimitLine
    {
        public LimitLineFloat()
        {
        }

        public LimitLineFloat(float limitValue)
        {
            this.LimitValue = limitValue;
            this.Color = ChartDefaults.DefaultColor;
            this.Width = 3;
        }

        public LimitLineFloat(float limitValue, Color aColor, int aWidth)
        {
            this.LimitValue = limitValue;
            this.Color = aColor;
            this.Width = aWidth;
        }

        public virtual float LimitValue
        {
            get
            {
                if (this.GetLimitValue() == null)
                {
                    // The literal is 0f, not 0, because the getter unboxes with (float) and a
                    // boxed int would fail that cast.
                    base.SetLimitValue(0f);
                }
                return (float)base.GetLimitValue();
            }
            set
            {
                // float.NaN never equals itself, so assigning NaN always passes this check, is
                // stored, and raises the event even when NaN is already held.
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
            return (this.LimitValue != 0f);
        }

        protected virtual void ResetLimitValue()
        {
            this.LimitValue = 0f;
        }
    }
}
