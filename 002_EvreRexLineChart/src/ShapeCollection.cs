/*
 * Keeps an ordered list of shapes, lays them out into a rectangle and draws them in list order.
 * Change notifications from shapes placed through the indexer are forwarded as the collection's
 * own PropertyChanged, with the property name prefixed by the collection's string form.
 */
using System;
using System.Drawing;
using System.Collections;
using System.ComponentModel;

namespace EvreRex.LineChart
{
    public class ShapeCollection : CollectionBase, INotifyPropertyChanged
    {
        #region Methods

        public ShapeCollection()
            : base()
        { }

        #endregion

        #region Properties

        public Shape this[int index]
        {
            get
            {
                // An out-of-range index yields null instead of throwing.
                if (index >= 0 && index < List.Count)
                {
                    return (Shape)(List[index]);
                }
                else
                {
                    return null;
                }
            }

            set
            {
                // The old shape's handler is removed before replacement so it stops forwarding
                // changes, and then the new shape receives the handler.
                if (index >= 0 && List[index] != value)
                {
                    if (List[index] != null)
                    {
                        (List[index] as Shape).PropertyChanged -= new PropertyChangedEventHandler(child_PropertyChanged);
                    }
                    List[index] = value;
                    (List[index] as Shape).PropertyChanged += new PropertyChangedEventHandler(child_PropertyChanged);
                }
            }
        }
        #endregion
        #region Methods

        public int Add(Shape aValue)
        {
            // Add stores the shape without attaching the change handler; only the indexer setter
            // attaches one.
            return (List.Add(aValue));
        }

        public void Render(Graphics gx)
        {
            foreach (Shape shape in List)
            {
                shape.Draw(gx);
            }
        }

        /// <summary>
        /// A fresh ShapeWrapper on each call restarts layout at the rectangle's top-left corner,
        /// and every shape's Bounds is overwritten.
        /// </summary>
        public void WrapItems(System.Drawing.Rectangle aDrawingRegion)
        {
            ShapeWrapper wrapper = new ShapeWrapper(aDrawingRegion);
            foreach (Shape shape in List)
            {
                wrapper.Wrap(shape);
            }
        }
        #endregion

        public event PropertyChangedEventHandler PropertyChanged;

        protected virtual void OnPropertyChanged(PropertyChangedEventArgs e)
        {
            if (PropertyChanged != null)
                PropertyChanged(this, e);
        }

        void child_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            // Without a ToString override the prefix is the type's full name, which gives, for
            // example, EvreRex.LineChart.ShapeCollection:Text.
            OnPropertyChanged(new PropertyChangedEventArgs(this.ToString()+":"+e.PropertyName));
        }

    }
}
