/*
 * Base for drawable shapes that hold a bounding rectangle and a fill color, and raise
 * PropertyChanged when Bounds or ShapeColor actually change. The color is mirrored in a SolidBrush
 * that is replaced on every color change, with the old brush disposed. Subclasses implement Draw,
 * and Dispose releases the current brush once.
 */
using System;
using System.Drawing;
using System.ComponentModel;

namespace EvreRex.LineChart
{
	public abstract class Shape : INotifyPropertyChanged, IDisposable
	{

        #region Fields

        private bool _IsDisposed = false;
        private readonly Color _DefaultColorShape = Color.White;
        private readonly Rectangle _DefaultBounds = new Rectangle(0, 0, 20, 20);

        private Rectangle _Bounds;
        private Color _ShapeColor;
        private SolidBrush _Brush;

        #endregion

        #region Constructors

        public Shape()
        {
            _ShapeColor = _DefaultColorShape;
            // Set through the Brush property so that later replacements dispose this brush.
            this.Brush = new SolidBrush(_DefaultColorShape);
            _Bounds = new Rectangle(0, 0, 20, 20);
        }

        #endregion

        #region Properties

        public virtual Rectangle Bounds
        {
            get
            {
                return _Bounds;
            }
            set
            {
                // Assigning an equal rectangle raises no event, so listeners hear only real
                // changes.
                if (_Bounds != value)
                {
                    _Bounds = value;
                    OnPropertyChanged(new PropertyChangedEventArgs("Bounds"));
                }
            }
        }

        public Color ShapeColor
        {
            get
            {
                return _ShapeColor;
            }
            set
            {
                if (_ShapeColor != value)
                {
                    _ShapeColor = value;
                    // Each color change creates a new brush, and the Brush setter disposes the
                    // previous one.
                    this.Brush = new SolidBrush(value);
                    OnPropertyChanged(new PropertyChangedEventArgs("ShapeColor"));
                }
            }
        }

        public virtual Point Center
        {
            get
            {
                // Integer division truncates, so bounds (10,10,21,21) give the center (20,20).
                return new Point(Bounds.X + Bounds.Width / 2, Bounds.Y + Bounds.Height / 2);
            }
            set
            {
                // Keeps the size and moves only the origin, going through Bounds so the change
                // event fires; a center X of 20 with width 21 gives X 10.
                Bounds = new Rectangle(value.X - Bounds.Width / 2, value.Y - Bounds.Height / 2, Bounds.Width, Bounds.Height);                
            }
        }

        protected virtual SolidBrush Brush
        {
            get
            {
                return _Brush;
            }
            set
            {
                // The first assignment has nothing to release; later ones dispose the old brush
                // before storing the new one.
                if (_Brush == null)
                {
                    _Brush = value;
                }
                else
                {
                    _Brush.Dispose();
                    _Brush = value;
                }
            }
        }

        #endregion

        #region Event Handlers

        [field: NonSerialized]
        public event PropertyChangedEventHandler PropertyChanged;

        #endregion

        #region Methods

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        public virtual void Dispose(bool disposing)
        {
            // This flag makes every Dispose call after the first do nothing.
            if (!_IsDisposed)
            {
                if (_Brush != null)
                {
                    _Brush.Dispose();
                }

                _IsDisposed = true;
            }
        }

        protected void OnPropertyChanged(PropertyChangedEventArgs e)
        {
            if (PropertyChanged != null)
                PropertyChanged(this, e);
        }

        /// <summary>
        /// Subclasses render onto the given Graphics; Brush holds the fill for ShapeColor.
        /// </summary>
        public abstract void Draw(Graphics gx);

        ~Shape()
        {
            // This finalizer path runs only when Dispose was never called.
            Dispose(false);
        }

        #endregion

	}
}
