using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using EvreRex.Common;
using EvreRex.Common.Drawing;

namespace EvreRex.RoundComboBox
{
    /// <summary>
    /// Rounded box showing the selected item; a tap opens a list of the items below it (above,
    /// where the form has no room below), drawn in FontInList, at most MaxHeight high, with a
    /// scroll bar ScrollBarWidth wide when the items do not fit. Tapping an item selects it.
    /// </summary>
    public class RoundComboBox : DoubleBufferingControl, ISupportInitialize
    {
        private IList items = new ArrayList();
        private object dataSource;
        private int selectedIndex = -1;
        private Font fontInList;
        private int maxHeight = 200;
        private int scrollBarWidth = 20;
        private ComboBoxStyle dropDownStyle = ComboBoxStyle.DropDown;
        private int radius = 8;
        private bool initializing;
        private int indexBeforeInit;
        private DropDownList list;
        private bool closeOnClick;

        /// <summary>
        /// Occurs when SelectedIndex changes, by a tap in the list or in code.
        /// </summary>
        public event EventHandler SelectedItemChanged;

        public RoundComboBox()
        {
            ParentBgNeeded = true;
        }

        /// <summary>
        /// The items shown; setting them clears the selection.
        /// </summary>
        public IList Items
        {
            get { return items; }
            set
            {
                dataSource = null;
                items = value ?? new ArrayList();
                SetSelectedIndex(-1);
                RedrawForeground();
            }
        }

        /// <summary>
        /// A list whose items are shown; binding it selects its first item.
        /// </summary>
        public object DataSource
        {
            get { return dataSource; }
            set
            {
                IList bound = value as IList;
                if (bound == null)
                {
                    bound = new ArrayList();
                    if (value is IEnumerable)
                    {
                        foreach (object item in (IEnumerable)value)
                        {
                            bound.Add(item);
                        }
                    }
                }
                items = bound;
                dataSource = value;
                SetSelectedIndex(bound.Count > 0 ? 0 : -1);
                RedrawForeground();
            }
        }

        /// <summary>
        /// Index of the selected item, -1 for none.
        /// </summary>
        public int SelectedIndex
        {
            get { return selectedIndex; }
            set
            {
                if (value < -1 || value >= items.Count)
                {
                    throw new ArgumentOutOfRangeException("value", value, "SelectedIndex");
                }
                SetSelectedIndex(value);
            }
        }

        /// <summary>
        /// The selected item's text.
        /// </summary>
        public override string Text
        {
            get { return selectedIndex >= 0 ? Convert.ToString(items[selectedIndex]) : base.Text; }
            set { base.Text = value; }
        }

        /// <summary>
        /// Font of the opened list; the control's Font when not set.
        /// </summary>
        public Font FontInList
        {
            get { return fontInList ?? Font; }
            set { fontInList = value; }
        }

        /// <summary>
        /// Greatest height of the opened list in pixels.
        /// </summary>
        public int MaxHeight
        {
            get { return maxHeight; }
            set { maxHeight = value; }
        }

        /// <summary>
        /// Width of the opened list's scroll bar in pixels.
        /// </summary>
        public int ScrollBarWidth
        {
            get { return scrollBarWidth; }
            set { scrollBarWidth = value; }
        }

        /// <summary>
        /// DropDown (the default) also takes the characters typed on the keyboard into Text;
        /// DropDownList only chooses from the list.
        /// </summary>
        public ComboBoxStyle DropDownStyle
        {
            get { return dropDownStyle; }
            set { dropDownStyle = value; }
        }

        /// <summary>
        /// Holds SelectedItemChanged back until EndInit.
        /// </summary>
        public void BeginInit()
        {
            initializing = true;
            indexBeforeInit = selectedIndex;
        }

        /// <summary>
        /// Raises the SelectedItemChanged held back since BeginInit.
        /// </summary>
        public void EndInit()
        {
            bool changed = initializing && indexBeforeInit != selectedIndex;
            initializing = false;
            if (changed)
            {
                OnSelectedItemChanged(EventArgs.Empty);
            }
        }

        private void SetSelectedIndex(int value)
        {
            if (value == selectedIndex)
            {
                return;
            }
            selectedIndex = value;
            RedrawForeground();
            if (!initializing)
            {
                OnSelectedItemChanged(EventArgs.Empty);
            }
        }

        protected virtual void OnSelectedItemChanged(EventArgs e)
        {
            if (SelectedItemChanged != null)
            {
                SelectedItemChanged(this, e);
            }
        }

        /// <summary>
        /// Whether the list is open.
        /// </summary>
        internal bool DroppedDown
        {
            get { return list != null; }
        }

        internal DropDownList List
        {
            get { return list; }
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            // Read before the list, losing the focus, closes itself.
            closeOnClick = list != null;
            if (dropDownStyle == ComboBoxStyle.DropDown)
            {
                Focus();
            }
            base.OnMouseDown(e);
        }

        /// <summary>
        /// In DropDown style a typed character is added to Text and Backspace removes the last
        /// one; the text typed stands for no item of the list.
        /// </summary>
        protected override void OnKeyPress(KeyPressEventArgs e)
        {
            base.OnKeyPress(e);
            if (e.Handled || dropDownStyle != ComboBoxStyle.DropDown || (char.IsControl(e.KeyChar) && e.KeyChar != '\b'))
            {
                return;
            }
            string typed = e.KeyChar == '\b' ? Text.Substring(0, Math.Max(0, Text.Length - 1)) : Text + e.KeyChar;
            SetSelectedIndex(-1);
            Text = typed;
            RedrawForeground();
            e.Handled = true;
        }

        /// <summary>
        /// A tap opens the list, or closes it when it was open.
        /// </summary>
        protected override void OnClick(EventArgs e)
        {
            base.OnClick(e);
            if (closeOnClick)
            {
                CloseList();
            }
            else
            {
                OpenList();
            }
            closeOnClick = false;
        }

        private void OpenList()
        {
            Form form = FindForm();
            if (form == null || items.Count == 0)
            {
                return;
            }
            int itemHeight = FontInList.Height + 8;
            int height = Math.Min(maxHeight, items.Count * itemHeight + 2);
            Point below = form.PointToClient(Parent.PointToScreen(new Point(Left, Bottom)));
            if (below.Y + height > form.ClientSize.Height && below.Y - Height - height >= 0)
            {
                below.Y -= Height + height;
            }
            list = new DropDownList(this, itemHeight);
            list.SetBounds(below.X, below.Y, Width, height);
            form.Controls.Add(list);
            list.BringToFront();
            list.Focus();
        }

        /// <summary>
        /// Closes the list, selecting the item at index when it is not -1.
        /// </summary>
        internal void CloseList(int index = -1)
        {
            DropDownList open = list;
            list = null;
            if (open != null)
            {
                open.Parent.Controls.Remove(open);
                open.Dispose();
            }
            if (index >= 0)
            {
                SelectedIndex = index;
            }
        }

        protected override void OnFontChanged(EventArgs e)
        {
            base.OnFontChanged(e);
            RedrawForeground();
        }

        protected override void DrawBackGround(Graphics gxBack)
        {
            Color fill = BackColor.IsEmpty || BackColor.A == 0 ? Color.White : BackColor;
            using (DrawingHelper dh = new DrawingHelper())
            {
                dh.FillRoundedRect(gxBack, new Rectangle(0, 0, Width - 1, Height - 1), radius,
                    new InkColor(fill, fill, Color.Gainsboro, fill), Color.Gray, 1, GradientFillDirection.TopToBottom);
            }
        }

        /// <summary>
        /// The selected item's text and, at the right, a triangle pointing down.
        /// </summary>
        protected override void Draw(Graphics gxOff)
        {
            int arrow = Math.Min(Height / 3, 12);
            Rectangle textArea = new Rectangle(radius / 2 + 4, 0, Math.Max(1, Width - radius - 2 * arrow - 8), Height);
            using (StringFormat format = new StringFormat(StringFormatFlags.NoWrap))
            using (SolidBrush brush = new SolidBrush(Enabled ? ForeColor : SystemColors.GrayText))
            {
                format.LineAlignment = StringAlignment.Center;
                format.Trimming = StringTrimming.EllipsisCharacter;
                gxOff.DrawString(Text, Font, brush, textArea, format);
                int x = Width - radius / 2 - 4 - arrow;
                int y = (Height - arrow / 2) / 2;
                gxOff.FillPolygon(brush, new Point[] { new Point(x - arrow, y), new Point(x + arrow, y), new Point(x, y + arrow) });
            }
        }
    }

    /// <summary>
    /// The opened list of a RoundComboBox: one row per item, the selected one highlighted.
    /// </summary>
    internal class DropDownList : Control
    {
        private readonly RoundComboBox owner;
        private readonly int itemHeight;
        private readonly VScrollBar scrollBar = new VScrollBar();

        public DropDownList(RoundComboBox owner, int itemHeight)
        {
            this.owner = owner;
            this.itemHeight = itemHeight;
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.UserPaint, true);
            BackColor = Color.White;
            Font = owner.FontInList;
            scrollBar.Dock = DockStyle.Right;
            scrollBar.Width = owner.ScrollBarWidth;
            scrollBar.ValueChanged += delegate { Invalidate(); };
            scrollBar.LostFocus += delegate { CloseUnlessFocused(); };
            Controls.Add(scrollBar);
        }

        /// <summary>
        /// Index of the first row shown.
        /// </summary>
        internal int TopIndex
        {
            get { return scrollBar.Visible ? scrollBar.Value : 0; }
        }

        /// <summary>
        /// Index of the item under the point y, -1 below the last one.
        /// </summary>
        internal int IndexAt(int y)
        {
            int index = TopIndex + (y - 1) / itemHeight;
            return index < owner.Items.Count ? index : -1;
        }

        protected override void OnLayout(LayoutEventArgs levent)
        {
            base.OnLayout(levent);
            int visible = Math.Max(1, (Height - 2) / itemHeight);
            scrollBar.Visible = owner.Items.Count > visible;
            scrollBar.Maximum = Math.Max(0, owner.Items.Count - 1);
            scrollBar.LargeChange = visible;
            if (scrollBar.Visible && owner.SelectedIndex >= visible)
            {
                scrollBar.Value = Math.Min(owner.SelectedIndex, owner.Items.Count - visible);
            }
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            int index = IndexAt(e.Y);
            if (index >= 0)
            {
                owner.CloseList(index);
            }
        }

        protected override void OnMouseWheel(MouseEventArgs e)
        {
            base.OnMouseWheel(e);
            if (scrollBar.Visible)
            {
                int top = scrollBar.Value - Math.Sign(e.Delta);
                scrollBar.Value = Math.Max(0, Math.Min(top, scrollBar.Maximum - scrollBar.LargeChange + 1));
            }
        }

        /// <summary>
        /// The list closes once the focus has gone to neither it nor its scroll bar.
        /// </summary>
        protected override void OnLostFocus(EventArgs e)
        {
            base.OnLostFocus(e);
            CloseUnlessFocused();
        }

        private void CloseUnlessFocused()
        {
            if (IsHandleCreated)
            {
                BeginInvoke(new MethodInvoker(delegate
                {
                    if (!ContainsFocus && owner.List == this)
                    {
                        owner.CloseList();
                    }
                }));
            }
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            int width = Width - (scrollBar.Visible ? scrollBar.Width : 0);
            using (SolidBrush text = new SolidBrush(owner.ForeColor))
            using (SolidBrush selected = new SolidBrush(Color.LightSteelBlue))
            using (StringFormat format = new StringFormat(StringFormatFlags.NoWrap))
            {
                format.LineAlignment = StringAlignment.Center;
                for (int i = TopIndex, y = 1; i < owner.Items.Count && y < Height; i++, y += itemHeight)
                {
                    Rectangle row = new Rectangle(1, y, width - 2, itemHeight);
                    if (i == owner.SelectedIndex)
                    {
                        e.Graphics.FillRectangle(selected, row);
                    }
                    row.X += 4;
                    e.Graphics.DrawString(Convert.ToString(owner.Items[i]), Font, text, row, format);
                }
            }
            e.Graphics.DrawRectangle(Pens.Gray, 0, 0, Width - 1, Height - 1);
        }
    }
}
