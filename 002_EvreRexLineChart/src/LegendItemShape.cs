/*
 * Draws one legend entry: a bullet centred inside a left strip BulletPlaceWidth pixels wide, and a
 * text shape filling the rest of the item's width. Every layout change goes through RecalcShapes,
 * which first sizes the item from Size and then places both children from the current Bounds; Draw
 * runs it again before painting. Color goes to the bullet, while FontColor and Font go to the
 * text, and each setter raises PropertyChanged. The item disposes a font it replaces with a
 * different one and the font it holds when disposed.
 */
namespace EvreRex.LineChart
{
    using System.ComponentModel;
    using System.Drawing;

    public class LegendItemShape : Shape
    {
        private bool isDisposed;
        private Color color;
        private string text;
        private Font newFont;
        private Color fontColor;
        private TextShape textShape = new TextShape();
        private Shape mBullet;
        /// <summary>
        /// These default sizes are used by InitializeClass and by the Bullet setter when that
        /// setter is given null.
        /// </summary>
        private readonly Size DefaultBulletSize = new Size(10, 10);
        private readonly Size DefaultSize = new Size(120, 14);
        private readonly Color DefaultColor = Color.Black;
        private Size  bulletSize;
        private Size size;
        /// <summary>
        /// Width of the left strip reserved for the bullet; the text starts this many pixels to the
        /// right of Bounds.X.
        /// </summary>
        private int bulletPlaceWidth;

		/// <summary>
		/// Chains through the (Color, string) constructor and then the parameterless one, so all
		/// defaults are in place before the given size and strip width replace them and
		/// RecalcShapes lays the item out again.
		/// </summary>
		public LegendItemShape(Size aItemSize, int aBulletPlaceWidth, Font aFont, Color aFontColor, Color aColor, string aText)
            : this(aColor, aText)
        {
            this.FontColor = aFontColor;
            this.Font = aFont;
            this.size = aItemSize;
            this.bulletPlaceWidth = aBulletPlaceWidth;
            this.RecalcShapes();
        }

        /// <summary>
        /// Color and text go onto the child shapes and are also stored in the Color and Text
        /// fields.
        /// </summary>
        public LegendItemShape(Color aColor, string aText)
            : this()
        {
            this.color = aColor;
            this.text = aText;
            this.Bullet.ShapeColor = aColor;
            this.TextShape.Text = aText;
        }

        private TextShape TextShape
        {
            get { return textShape; }
            set { textShape = value; }
        }
        public Shape Bullet
        {
            get
            {
                return this.mBullet;
            }
            set
            {
                this.mBullet = value;
                // Assigning null installs a default rectangle bullet, 10 by 10 at the origin, so
                // this setter never leaves Bullet null; RecalcShapes then recentres it.
                if (value == null)
                {
                    this.mBullet = new BulletRectangleShape();
                    (this.mBullet).Bounds = new Rectangle(0, 0, DefaultBulletSize.Width, DefaultBulletSize.Height);
                }
                this.RecalcShapes();
                this.OnPropertyChanged(new PropertyChangedEventArgs("Bullet"));
            }
        }
        public int BulletPlaceWidth
        {
            get
            {
                return this.bulletPlaceWidth;
            }
            set
            {
                if (value != this.bulletPlaceWidth)
                {
                    this.bulletPlaceWidth = value;
                    this.RecalcShapes();
                    this.OnPropertyChanged(new PropertyChangedEventArgs("BulletPlaceWidth"));
                }
            }
        }

        public LegendItemShape()
        {
            this.TextShape = new TextShape();
            this.InitializeClass();
        }

        public override Rectangle Bounds
        {
            get
            {
                return base.Bounds;
            }
            set
            {
                // RecalcShapes itself assigns Bounds, which re-enters this setter. The second pass
                // computes the same rectangle, so this equality check ends the recursion. Only X
                // and Y of a new Bounds last, because RecalcShapes resets the width and height
                // from Size.
                if (value != base.Bounds)
                {
                    base.Bounds = value;
                    this.RecalcShapes();
                    this.OnPropertyChanged(new PropertyChangedEventArgs("Bounds"));
                }
            }
        }

        public Color Color
        {
            get
            {
                return this.color;
            }
            set
            {
                if (this.color != value)
                {
                    this.color = value;
                    this.Bullet.ShapeColor = this.color;
                    this.OnPropertyChanged(new PropertyChangedEventArgs("Color"));
                }
            }
        }
        public Font Font
        {
            get
            {
                return this.newFont;
            }
            set
            {
                // A font with the same name, size and style as the current one is not stored. A
                // different font replaces the current one, which is disposed first, so the item
                // disposes every font it has held.
                if (this.newFont == null)
                {
                    this.newFont = value;
                    this.TextShape.Font = value;
                    this.OnPropertyChanged(new PropertyChangedEventArgs("Font"));
                }
                else if(((this.newFont.Name != value.Name) || (this.newFont.Size != value.Size)) || (this.newFont.Style != value.Style))
                {
                    this.newFont.Dispose();
					this.newFont = null;
					this.newFont = value;
                    this.TextShape.Font = value;
                    this.OnPropertyChanged(new PropertyChangedEventArgs("Font"));
                }
            }
        }

        public Color FontColor
        {
            get
            {
                return this.fontColor;
            }
            set
            {
                if (value != this.fontColor)
                {
                    this.fontColor = value;
                    this.TextShape.ShapeColor = value;
                    this.OnPropertyChanged(new PropertyChangedEventArgs("FontColor"));
                }
            }
        }

        public Size Size
        {
            get
            {
                return this.size;
            }
            set
            {
                if (value != this.size)
                {
                    this.size = value;
                    this.RecalcShapes();
                    // Listeners receive the name ItemSize for this property.
                    this.OnPropertyChanged(new PropertyChangedEventArgs("ItemSize"));
                }
            }
        }
        public string Text
        {
            get
            {
                return this.text;
            }
            set
            {
                // The field and the drawn TextShape both take the new text, so Draw shows it.
                if (value != this.text)
                {
                    this.text = value;
                    this.TextShape.Text = value;
                    this.OnPropertyChanged(new PropertyChangedEventArgs("Text"));
                }
            }
        }

        public override void Draw(Graphics gx)
        {
            // Layout is recomputed first, so the children match the current Bounds, Size and strip
            // width even if a child's bounds were changed directly.
            this.RecalcShapes();
            this.Bullet.Draw(gx);
            this.TextShape.Draw(gx);
        }

        public override void Dispose(bool disposing)
        {
            // The isDisposed flag makes repeated calls do nothing; the font is released only on
            // the disposing path.
            if (!this.isDisposed)
            {
                if (disposing)
                {
                    if (newFont != null)
                    {
                        newFont.Dispose();
                    }
                    newFont = null;
                }
                this.isDisposed = true;
                base.Dispose(disposing);
            }
        }

        private void InitializeClass()
        {
            this.bulletSize = this.DefaultBulletSize;
            this.bulletPlaceWidth = 20;
            this.size = this.DefaultSize;
            this.TextShape.ShapeColor = Color.Black;
            this.TextShape.Alignment = EvreRex.Common.Layout.Alignment.MiddleLeft;
            this.TextShape.ShapeColor = this.DefaultColor;
            // The Bullet setter lays out before the bullet has its 10 by 10 bounds, so the final
            // RecalcShapes call is the one that centres it.
            this.Bullet = new BulletRectangleShape();
            this.Bullet.Bounds = new Rectangle(0, 0, bulletSize.Width, bulletSize.Height);
            this.RecalcShapes();
        }

        /// <summary>
        /// With the defaults (item 120 by 14, strip 20, bullet 10 by 10) at (0,0), the bullet lands
        /// at (5,2) and the text at (20,0) with size 100 by 14. Integer division drops odd halves,
        /// so a 9-pixel bullet would also sit at x 5.
        /// </summary>
        private void RecalcShapes()
        {
            this.Bounds = new Rectangle(this.Bounds.X, this.Bounds.Y, Size.Width, Size.Height);
            if (this.Bullet != null)
            {
                this.Bullet.Bounds = new Rectangle((int) (this.Bounds.X + ((this.BulletPlaceWidth - this.Bullet.Bounds.Width) / 2)), (int) (this.Bounds.Y + ((this.Bounds.Height - this.Bullet.Bounds.Height) / 2)), (int) this.Bullet.Bounds.Width, (int) this.Bullet.Bounds.Height);
            }
            if (this.TextShape != null)
            {
                this.TextShape.Bounds = new Rectangle((int) (this.Bounds.X + this.BulletPlaceWidth), (int) this.Bounds.Y, (int) (Size.Width - this.BulletPlaceWidth), (int) Size.Height);
            }
        }
    }
}
