/*
 * Holds the settings for one row: a fixed row height, a designer cursor flag and a collection of
 * ItemStyles that this style owns, and raises PropertyChanged when they change. The constructor
 * subscribes to the collection's PropertyChanged and forwards only ItemStyleChangedEventArgs, so
 * listeners on the row style also see item-level changes. Clone goes through the copy constructor,
 * which adds a clone of each item style. Dispose clears, detaches and disposes the collection,
 * after which ItemStyles returns null.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;

namespace EvreRex.TouchList
{
    public class RowStyle : INotifyPropertyChanged, ICloneable, IDisposable
    {
        #region fields

        private string MName;
        /// <summary>
        /// Default height, kept until RowHeight is set or Scale changes it.
        /// </summary>
        private int MRowHeight = 32;
        private ItemStyles MItemStyles;
        private bool MShowCursorInDesigner;
        private bool MRepositionItemStylesOnHeightChange;
        private bool Mdisposed;

        #endregion

        #region constructors

        public RowStyle()
        {
            // The collection is created here and belongs to this style; Dispose is what releases
            // it.
            this.MItemStyles = new ItemStyles();
            this.MItemStyles.PropertyChanged += new PropertyChangedEventHandler(this.MItemStyles_PropertyChanged);
        }

        /// <summary>
        /// Chains to the default constructor so the copy gets its own subscribed collection, then
        /// copies the cursor flag, the height and the item styles; Name and
        /// RepositionItemStylesOnHeightChange keep their defaults.
        /// </summary>
        public RowStyle(RowStyle original)
            : this()
        {
            this.ShowCursorInDesigner = original.ShowCursorInDesigner;
            // Set through the property while the copy's reposition flag is still false, so no item
            // styles are resized, and no handler can be attached yet to hear the event.
            this.RowHeight = original.RowHeight;

            if (original.ItemStyles != null)
                if (original.ItemStyles.Count > 0)
                {
                    foreach (ItemStyle itemStyle in original.ItemStyles)
                    {
                        // Each item is added as its Clone() result rather than as the source's
                        // instance.
                        this.ItemStyles.Add((ItemStyle)itemStyle.Clone());
                    }
                }
        }
        #endregion

        #region events
        public event PropertyChangedEventHandler PropertyChanged;
        /// <summary>
        /// Takes ItemStyleChangedEventArgs, so every event raised here carries a change type as
        /// well as a property name.
        /// </summary>
        protected virtual void OnPropertyChanged(ItemStyleChangedEventArgs e)
        {
            if (this.PropertyChanged != null)
                this.PropertyChanged(this, e);
        }
        #endregion

        #region public

        public virtual void Clear()
        {
            this.MItemStyles.Clear();
        }

        #endregion

        #region public properties

        /// <summary>
        /// weather the RowStyle should reposition it's ItemStyles when RowHeight changes
        /// </summary>
        public bool RepositionItemStylesOnHeightChange
        {
            get { return MRepositionItemStylesOnHeightChange; }
            set { MRepositionItemStylesOnHeightChange = value; }
        }
        /// <summary>
        /// Always false, so the designer never writes this flag out.
        /// </summary>
        protected virtual bool ShouldSerializeRepositionItemStylesOnHeightChange()
        {
            return false;
        }

        /// <summary>
        /// name of the style
        /// </summary>
        public virtual string Name
        {
            get
            {
                return this.MName;
            }
            set
            {
                this.MName = value;
            }
        }
        protected virtual bool ShouldSerializeName()
        {
            // Name is serialized only when it is non-null and non-empty.
            return (this.Name != null) && (this.Name.Length > 0);
        }

        /// <summary>
        /// height of the row, constant for all rows using this style
        /// </summary>
        public int RowHeight
        {
            get
            {
                return this.MRowHeight;
            }
            set
            {
                // Assigning the current value does nothing: no resize and no event.
                if (this.MRowHeight != value)
                {
                    if (this.RepositionItemStylesOnHeightChange)
                    {
                        // Example: going from 32 to 40 with repositioning on gives Diff 8 and
                        // ResizeItems(0, 8); going down to 24 passes -8. The resize happens before
                        // the new height is stored.
                        int Diff = value - this.MRowHeight;
                        this.ItemStyles.ResizeItems(0, Diff);
                    }

                    this.MRowHeight = value;
                    this.OnPropertyChanged(new ItemStyleChangedEventArgs("RowHeight", ItemChangeType.DimensionsChanged));
                }
            }
        }

        /// <summary>
        /// returns all the ItemStyles contained in the style
        /// </summary>
        public virtual ItemStyles ItemStyles
        {
            get
            {
                return this.MItemStyles;
            }
        }

        /// <summary>
        /// returns or sets the option whether in the designer should be drawing cursor indicating the current position, in the row
        /// </summary>
        public bool ShowCursorInDesigner
        {
            get
            {
                return this.MShowCursorInDesigner;
            }
            set
            {
                this.MShowCursorInDesigner = value;
                // Raised on every set, even when the value is unchanged, unlike RowHeight.
                this.OnPropertyChanged(new ItemStyleChangedEventArgs("ShowCursorInDesigner", ItemChangeType.ContentChanged));
            }
        }

        #endregion

        #region public methods

        /// <summary>
        /// method for scaling the style
        /// </summary>
        public void Scale(SizeF scaleFactor)
        {
            // Writes the field directly, so no event is raised and the reposition option is not
            // applied; the cast truncates, e.g. 32 * 1.5 = 48, but 32 * 0.7 = 22.4 becomes 22.
            this.MRowHeight = (int)(this.MRowHeight * scaleFactor.Height);
            this.ItemStyles.ScaleItems(scaleFactor);
        }

        #endregion

        #region explicit interface implementation

        #region ICloneable
        public object Clone()
        {
            return new RowStyle(this);
        }
        #endregion

        #region IDisposable
        protected virtual void Dispose(bool bDisposing)
        {
            // Makes repeated Dispose calls harmless.
            if (!this.Mdisposed)
            {
                // From the finalizer (false) only the flag is set; the managed collection is left
                // alone.
                if (bDisposing)
                {
                    // Dispose managed resources here

                    this.MItemStyles.Clear();
                    this.MItemStyles.PropertyChanged -= new PropertyChangedEventHandler(this.MItemStyles_PropertyChanged);
                    this.MItemStyles.Dispose();
                    this.MItemStyles = null;
                }

                this.Mdisposed = true;
            }
        }
        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }
        ~RowStyle()
        {
            Dispose(false);
        }
        #endregion

        #endregion

        private void MItemStyles_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            // Other PropertyChangedEventArgs from the collection are dropped, since
            // OnPropertyChanged requires the derived type.
            if (e is ItemStyleChangedEventArgs)
                this.OnPropertyChanged((ItemStyleChangedEventArgs)e);
        }

    }
}
