using System.Runtime.CompilerServices;

[assembly: InternalsVisibleTo("EvreRex.TouchList.Tests")]

namespace EvreRex.TouchList
{
  using System;
  using System.ComponentModel;
  using System.Drawing;
  using System.Threading;
  using System.Windows.Forms;

  using EvreRex.Common;
  using EvreRex.Common.Drawing;
  using EvreRex.Common.ScrollBar;
  using EvreRex.Common.TouchInput;

  /// <summary>
  /// Touch-scrolled list. Each row is drawn with a row style (the row's SelectedRowStyle while it is
  /// selected, else its NormalRowStyle) made of item styles; the data of each item comes from
  /// <see cref="GatheringItemEvent"/> and is kept in the row until <see cref="ReloadData()"/>.
  /// A tap selects a row, a drag scrolls it (with kinetic scrolling after release).
  /// </summary>
  public class TouchList : DoubleBufferingControl, ITouchable, IScrollable, ISupportInitialize
  {
    /// <summary>
    /// Designer initialization: the list needs nothing held back while its properties are set.
    /// </summary>
    public void BeginInit() { }

    /// <summary>
    /// Ends designer initialization.
    /// </summary>
    public void EndInit() { }

    /// <summary>
    /// A row, reachable as TouchList.Row where both the namespace and the class are in scope.
    /// </summary>
    public class Row : EvreRex.TouchList.Row
    {
    }

    #region Fields

    private Rows m_Rows;
    private RowStyles m_RowStyles;

    /// <summary>
    /// Number of rows the list holds; Rows keeps it in step.
    /// </summary>
    internal int m_nAllRowsCount;

    private int m_nSelectedIndex = -1;
    private int m_nOffsetY;
    private int m_nAnimationOffsetX;

    private TouchHandler m_TouchHandler;
    private TouchHandlerConfiguration m_TouchConfig = new TouchHandlerConfiguration();

    private VerticalScrollIndicator m_ScrollIndicator;
    private ScrollBarConfiguration m_ScrollBarConfiguration = new ScrollBarConfiguration();
    private ScrollbarAnimationType m_ScrollbarAnimation = ScrollbarAnimationType.Standard;

    private DrawingHelper m_DrawingHelper = new DrawingHelper();
    private InkColor m_CursorGradientBackground = new InkColor(Color.LightSteelBlue, Color.Empty, Color.Empty, Color.SteelBlue);
    private InkColor m_GradientBackground = new InkColor(Color.White, Color.Empty, Color.Empty, Color.Gainsboro);
    private bool m_bUseGradientBackground = true;
    private Color m_SeparatorColor = Color.LightGray;
    private int m_nCursorRadius;

    private GatheringManager m_GatheringManager;

    private int m_nPressedRow = -1;
    private ItemStyle m_PressedItemStyle;

    private EditableItemStyle m_EditedItemStyle;
    private RowItem m_EditedRowItem;

    #endregion Fields

    #region Events

    /// <summary>Asks for the item of one row and item style.</summary>
    public event GatheringItemEventHandler GatheringItemEvent;

    /// <summary>Raised after SelectedIndex changed, by a tap or by code.</summary>
    public event EventHandler<SelectedIndexChangedEventArgs> SelectedIndexChanged;

    /// <summary>Raised before SelectedIndex changes; Cancel keeps the old index.</summary>
    public event IndexEventHandler SelectedIndexChanging;

    /// <summary>Raised when an item of a row is tapped.</summary>
    public event ItemClickedEventHandler ItemClicked;

    /// <summary>Raised when an item of a row is tapped, with the item's name.</summary>
    public event EventHandler<RowItemClickedEventArgs> RowItemClicked;

    /// <summary>Raised when the list has scrolled.</summary>
    public event EventHandler<ScrollingEventArgs> Scrolling;

    /// <summary>Raised when the edit control of an editable item has been shown.</summary>
    public event EditingBegunEventHandler EditingBegun;

    /// <summary>Raised before an auto-editable item opens; ShouldEditingBegin = false keeps it closed.</summary>
    public event AutoEditingBeginEventHandler AutoEditingBegin;

    /// <summary>Raised when an auto-editable item closes; SaveChanges decides whether the row item takes the typed value.</summary>
    public event AutoEditingEndEventHandler AutoEditingEnd;

    #endregion Events

    public TouchList()
    {
      m_Rows = new Rows(this);
      m_RowStyles = new RowStyles(this);
      m_RowStyles.PropertyChanged += new PropertyChangedEventHandler(Look_PropertyChanged);
      m_CursorGradientBackground.PropertyChanged += new PropertyChangedEventHandler(Look_PropertyChanged);
      m_GradientBackground.PropertyChanged += new PropertyChangedEventHandler(Background_PropertyChanged);

      m_ScrollIndicator = new VerticalScrollIndicator(this, this);
      m_ScrollBarConfiguration.PropertyChanged += new PropertyChangedEventHandler(ScrollBarConfiguration_PropertyChanged);
      ApplyScrollBarConfiguration();
      ApplyScrollbarAnimation();
    }

    #region Properties

    /// <summary>The rows of the list.</summary>
    public Rows Rows
    {
      get { return m_Rows; }
    }

    /// <summary>The row styles a row names by index.</summary>
    public RowStyles RowStyles
    {
      get { return m_RowStyles; }
    }

    /// <summary>Index of the selected row, -1 for none. Setting it raises SelectedIndexChanged.</summary>
    public int SelectedIndex
    {
      get { return m_nSelectedIndex; }
      set { SetSelectedIndex(value, SelectionType.Programmatic); }
    }

    /// <summary>Settings of the touch scrolling (drag threshold, kinetic scrolling, overdrag).</summary>
    public TouchHandlerConfiguration TouchConfig
    {
      get { return m_TouchConfig; }
      set
      {
        m_TouchConfig = value ?? new TouchHandlerConfiguration();
        // The handler takes the settings when it is created, on the next touch.
        DisposeTouchHandler();
      }
    }

    /// <summary>When the scroll indicator shows.</summary>
    public ScrollbarAnimationType ScrollbarAnimation
    {
      get { return m_ScrollbarAnimation; }
      set
      {
        m_ScrollbarAnimation = value;
        ApplyScrollbarAnimation();
        RedrawForeground();
      }
    }

    /// <summary>Look of the scroll indicator.</summary>
    public ScrollBarConfiguration ScrollBarConfiguration
    {
      get { return m_ScrollBarConfiguration; }
    }

    /// <summary>Width of the scroll indicator.</summary>
    public int ScrollBarWidth
    {
      get { return m_ScrollBarConfiguration.Width; }
      set { m_ScrollBarConfiguration.Width = value; }
    }

    /// <summary>Colours of the cursor drawn behind the selected row.</summary>
    public InkColor CursorGradientBackground
    {
      get { return m_CursorGradientBackground; }
    }

    /// <summary>Corner radius of the cursor.</summary>
    public int CursorRadius
    {
      get { return m_nCursorRadius; }
      set
      {
        m_nCursorRadius = value;
        RedrawForeground();
      }
    }

    /// <summary>Colour of the line under each row.</summary>
    public Color SeparatorColor
    {
      get { return m_SeparatorColor; }
      set
      {
        m_SeparatorColor = value;
        RedrawForeground();
      }
    }

    /// <summary>Colours of the background gradient, used while UseGradientBackground is true.</summary>
    public InkColor GradientBackground
    {
      get { return m_GradientBackground; }
    }

    /// <summary>Whether the background is the gradient or plain BackColor.</summary>
    public bool UseGradientBackground
    {
      get { return m_bUseGradientBackground; }
      set
      {
        m_bUseGradientBackground = value;
        RedrawBackground();
      }
    }

    /// <summary>
    /// Rows given as "leftImage|main|subText|rightImage" strings. Setting it replaces the rows; their
    /// items are then supplied by DisplayMember LeftImage, Main, SubText or RightImage.
    /// </summary>
    public string[] Items
    {
      get { return m_GatheringManager == null ? null : m_GatheringManager.Items; }
      set
      {
        m_GatheringManager = null;
        m_Rows.Clear();
        if (value != null)
        {
          m_GatheringManager = new GatheringManager();
          m_GatheringManager.Items = value;
          for (int i = 0; i < m_GatheringManager.m_Rows.Count; i++)
            m_Rows.Add(new EvreRex.TouchList.Row());
        }
        ReloadData();
      }
    }

    /// <summary>Horizontal shift of the rows while ReloadData slides them in.</summary>
    internal int AnimationOffsetX
    {
      get { return m_nAnimationOffsetX; }
    }

    #endregion Properties

    #region Public methods

    /// <summary>
    /// Gathers the items of all rows again and redraws. A selection past the last row is dropped and
    /// the scroll position is kept inside the rows.
    /// </summary>
    public void ReloadData()
    {
      EndEditing(EditingFinishedType.Discard);
      foreach (EvreRex.TouchList.Row row in m_Rows)
        DisableEventHandlers(row);
      if (m_nSelectedIndex >= m_Rows.Count)
        m_nSelectedIndex = -1;
      SetOffsetY(Math.Max(0, Math.Min(m_nOffsetY, GetRowsHeight() - ClientSize.Height)));
      RedrawForeground();
    }

    /// <summary>
    /// Shows the given rows from the top with no selection, sliding them in from the side the
    /// direction names.
    /// </summary>
    public void ReloadData(AnimationDirection direction, Rows rows)
    {
      if (rows != null && rows != m_Rows)
      {
        m_Rows.RemoveParent();
        rows.SetParent(this);
        m_Rows = rows;
        m_nAllRowsCount = rows.Count;
      }
      m_nSelectedIndex = -1;
      m_nOffsetY = 0;
      ReloadData();

      int sign = direction == AnimationDirection.Forward ? 1 : direction == AnimationDirection.Backward ? -1 : 0;
      if (sign == 0 || !IsHandleCreated || !Visible)
        return;

      const int frames = 6;
      for (int frame = frames - 1; frame >= 0; frame--)
      {
        m_nAnimationOffsetX = sign * ClientSize.Width * frame / frames;
        RedrawForeground();
        Update();
        if (frame > 0)
          Thread.Sleep(m_TouchConfig.AnimationFrameInterval);
      }
    }

    /// <summary>Scrolls to the first row.</summary>
    public void JumpToTheTop()
    {
      SetOffsetY(0);
    }

    /// <summary>Redraws the rows with the items they hold.</summary>
    public override void Refresh()
    {
      DirtyForeground = true;
      base.Refresh();
    }

    #endregion Public methods

    #region Rows and items

    /// <summary>
    /// Detaches the list from the items a row holds and drops them, so they are gathered again if
    /// the row is shown.
    /// </summary>
    internal void DisableEventHandlers(EvreRex.TouchList.Row row)
    {
      foreach (RowItem item in row.Items.Values)
        item.PropertyChanged -= new PropertyChangedEventHandler(RowItem_PropertyChanged);
      row.Items.Clear();
    }

    private RowStyle GetRowStyle(int index)
    {
      EvreRex.TouchList.Row row = m_Rows[index];
      if (row == null)
        return null;
      RowStyle style = index == m_nSelectedIndex ? m_RowStyles[row.SelectedRowStyle] : null;
      return style ?? m_RowStyles[row.NormalRowStyle];
    }

    private int GetRowHeight(int index)
    {
      RowStyle style = GetRowStyle(index);
      return style == null ? 0 : style.RowHeight;
    }

    private int GetRowsHeight()
    {
      return GetRowTop(m_Rows.Count);
    }

    /// <summary>Top of the row in the whole document (unscrolled).</summary>
    private int GetRowTop(int index)
    {
      int top = 0;
      for (int i = 0; i < index && i < m_Rows.Count; i++)
        top += GetRowHeight(i);
      return top;
    }

    /// <summary>Index of the row under the y coordinate of the control, -1 for none.</summary>
    internal int GetRowIndexAt(int y)
    {
      int top = -m_nOffsetY;
      for (int i = 0; i < m_Rows.Count; i++)
      {
        int height = GetRowHeight(i);
        if (y >= top && y < top + height)
          return i;
        top += height;
      }
      return -1;
    }

    /// <summary>Index in its row style of the topmost item style under the point, -1 for none.</summary>
    private int GetItemStyleIndexAt(int rowIndex, int x, int y)
    {
      RowStyle style = GetRowStyle(rowIndex);
      if (style == null)
        return -1;
      Point p = new Point(x, y - (GetRowTop(rowIndex) - m_nOffsetY));
      for (int j = style.ItemStyles.Count - 1; j >= 0; j--)
      {
        if (style.ItemStyles[j] != null && style.ItemStyles[j].Bounds.Contains(p))
          return j;
      }
      return -1;
    }

    private static string GetItemKey(ItemStyle itemStyle, int index)
    {
      return string.IsNullOrEmpty(itemStyle.Name) ? "#" + index : itemStyle.Name;
    }

    /// <summary>
    /// The item a row holds for the item style; gathered from the Items source and
    /// GatheringItemEvent the first time.
    /// </summary>
    private RowItem GetRowItem(int rowIndex, ItemStyle itemStyle, int styleIndex)
    {
      EvreRex.TouchList.Row row = m_Rows[rowIndex];
      string key = GetItemKey(itemStyle, styleIndex);
      RowItem item;
      if (row.Items.TryGetValue(key, out item))
        return item;

      bool selected = rowIndex == m_nSelectedIndex;
      item = null;
      if (m_GatheringManager != null)
        ((IGatheringItem)m_GatheringManager).GatheringItem(out item, rowIndex, itemStyle, selected);

      GatheringItemEventArgs args = new GatheringItemEventArgs(rowIndex, itemStyle, selected);
      args.Item = item;
      GatheringItemEventHandler handler = GatheringItemEvent;
      if (handler != null)
        handler(this, args);

      item = args.Item ?? new RowItem();
      item.PropertyChanged += new PropertyChangedEventHandler(RowItem_PropertyChanged);
      row.Items[key] = item;
      return item;
    }

    private void RowItem_PropertyChanged(object sender, PropertyChangedEventArgs e)
    {
      RedrawForeground();
    }

    #endregion Rows and items

    #region Selection

    private void SetSelectedIndex(int value, SelectionType selection)
    {
      if (value < -1 || value >= m_Rows.Count)
        value = -1;
      if (value == m_nSelectedIndex)
        return;

      IndexEventArgs changing = new IndexEventArgs(m_nSelectedIndex, value);
      IndexEventHandler changingHandler = SelectedIndexChanging;
      if (changingHandler != null)
        changingHandler(this, changing);
      if (changing.Cancel)
        return;

      m_nSelectedIndex = value;
      RedrawForeground();

      EventHandler<SelectedIndexChangedEventArgs> handler = SelectedIndexChanged;
      if (handler != null)
        handler(this, new SelectedIndexChangedEventArgs(selection));
    }

    #endregion Selection

    #region Touch input

    private TouchHandler EnsureTouchHandler()
    {
      if (m_TouchHandler == null)
      {
        TouchHandlerConfiguration c = m_TouchConfig;
        m_TouchHandler = new TouchHandler(this, this, c.AvgFilterLength, c.DragHistoryLength, c.MovingHistoryLength);
        m_TouchHandler.AnimationInterval = c.AnimationFrameInterval;
        m_TouchHandler.BrakingSpeed = c.BrakingSpeed;
        m_TouchHandler.MaxKineticVelocity = c.MaxKineticVelocity;
        m_TouchHandler.ElasticBoundReturnTime = c.ElasticBoundReturnTime;
        m_TouchHandler.KineticDragEnabled = c.KineticDragEnabled;
        m_TouchHandler.MaxOverdragDistance = c.MaxOverdragDistance;
        m_TouchHandler.DragThreshold = c.DragThreshold;
      }
      return m_TouchHandler;
    }

    private void DisposeTouchHandler()
    {
      if (m_TouchHandler != null)
      {
        m_TouchHandler.Dispose();
        m_TouchHandler = null;
      }
    }

    protected override void OnMouseDown(MouseEventArgs e)
    {
      base.OnMouseDown(e);
      EnsureTouchHandler().MouseDown(e);
    }

    protected override void OnMouseMove(MouseEventArgs e)
    {
      base.OnMouseMove(e);
      EnsureTouchHandler().MouseMove(e);
    }

    protected override void OnMouseUp(MouseEventArgs e)
    {
      base.OnMouseUp(e);
      EnsureTouchHandler().MouseUp(e);
    }

    void ITouchable.TouchAction(TouchEventType e, int beginX, int beginY, int endX, int endY)
    {
      switch (e)
      {
        case TouchEventType.TouchDown:
          EndEditing(EditingFinishedType.Save);
          m_nPressedRow = GetRowIndexAt(beginY);
          int pressed = m_nPressedRow < 0 ? -1 : GetItemStyleIndexAt(m_nPressedRow, beginX, beginY);
          m_PressedItemStyle = pressed < 0 ? null : GetRowStyle(m_nPressedRow).ItemStyles[pressed];
          if (m_PressedItemStyle != null && m_PressedItemStyle.OnMouseDown())
            RedrawForeground();
          break;
        case TouchEventType.TouchUp:
          ReleasePress();
          break;
        case TouchEventType.Drag:
          ReleasePress();
          if (m_ScrollbarAnimation == ScrollbarAnimationType.OnWhileScrolling && IsHandleCreated && m_ScrollIndicator.Opacity == 0)
            m_ScrollIndicator.FadeIn();
          break;
        case TouchEventType.DragComplete:
          if (!m_TouchConfig.KineticDragEnabled)
            FadeOutScrollIndicator();
          break;
        case TouchEventType.KineticComplete:
          FadeOutScrollIndicator();
          break;
        case TouchEventType.Tap:
          Tap(beginX, beginY);
          break;
      }
    }

    private void ReleasePress()
    {
      if (m_PressedItemStyle != null && m_PressedItemStyle.OnMouseUp())
        RedrawForeground();
      m_PressedItemStyle = null;
      m_nPressedRow = -1;
    }

    private void FadeOutScrollIndicator()
    {
      if (m_ScrollbarAnimation == ScrollbarAnimationType.OnWhileScrolling && IsHandleCreated)
        m_ScrollIndicator.FadeOut();
    }

    /// <summary>
    /// A tap clicks the item under it (opening it for editing if it is editable) and selects the row.
    /// </summary>
    private void Tap(int x, int y)
    {
      int rowIndex = GetRowIndexAt(y);
      if (rowIndex < 0)
        return;

      int styleIndex = GetItemStyleIndexAt(rowIndex, x, y);
      if (styleIndex >= 0)
      {
        ItemStyle itemStyle = GetRowStyle(rowIndex).ItemStyles[styleIndex];
        RowItem item = GetRowItem(rowIndex, itemStyle, styleIndex);
        Point rowOffset = new Point(0, GetRowTop(rowIndex) - m_nOffsetY);

        EditableItemStyle editable = itemStyle as EditableItemStyle;
        if (editable != null && editable.EditControl != null)
          BeginEditing(editable, item, rowOffset);

        if (itemStyle.OnClick(item))
          RedrawForeground();

        ItemClickedEventHandler clicked = ItemClicked;
        if (clicked != null)
          clicked(this, new ItemClickedEventArgs(itemStyle, rowIndex, item, rowOffset));
        EventHandler<RowItemClickedEventArgs> rowItemClicked = RowItemClicked;
        if (rowItemClicked != null)
          rowItemClicked(this, new RowItemClickedEventArgs(GetItemKey(itemStyle, styleIndex), rowIndex));
      }

      if (m_Rows[rowIndex].IsSelectable)
        SetSelectedIndex(rowIndex, SelectionType.Tap);
    }

    #endregion Touch input

    #region Editing

    /// <summary>
    /// Shows the style's edit control over the item. An auto-editable style is filled with the
    /// item's data and reports the end of the edit itself.
    /// </summary>
    private void BeginEditing(EditableItemStyle itemStyle, RowItem item, Point rowOffset)
    {
      AutoEditableItemStyle auto = itemStyle as AutoEditableItemStyle;
      if (auto != null)
      {
        AutoEditingBeginEventArgs begin = new AutoEditingBeginEventArgs(auto, item);
        AutoEditingBeginEventHandler beginHandler = AutoEditingBegin;
        if (beginHandler != null)
          beginHandler(this, begin);
        if (!begin.ShouldEditingBegin)
          return;
        auto.EditData = item.Data ?? string.Empty;
        auto.EditingFinished += new EditingEventHandler(AutoEditableItemStyle_EditingFinished);
      }

      m_EditedItemStyle = itemStyle;
      m_EditedRowItem = item;

      Control edit = itemStyle.EditControl;
      Rectangle bounds = itemStyle.Bounds;
      bounds.Offset(rowOffset);
      edit.Bounds = bounds;
      // The control stays a child of the list once added and is only hidden between edits.
      if (edit.Parent != this)
        Controls.Add(edit);
      edit.Visible = true;
      edit.BringToFront();
      edit.Focus();

      EditingBegunEventHandler begun = EditingBegun;
      if (begun != null)
        begun(this, new EditingBegunEventArgs(itemStyle, item));
    }

    private void AutoEditableItemStyle_EditingFinished(object sender, EditingEventArgs e)
    {
      EndEditing(e.AfterEditingFinished);
    }

    /// <summary>
    /// Closes the open edit control; with Save an auto-editable item's data takes the typed value.
    /// </summary>
    private void EndEditing(EditingFinishedType finish)
    {
      EditableItemStyle itemStyle = m_EditedItemStyle;
      RowItem item = m_EditedRowItem;
      if (itemStyle == null)
        return;
      m_EditedItemStyle = null;
      m_EditedRowItem = null;

      AutoEditableItemStyle auto = itemStyle as AutoEditableItemStyle;
      if (auto != null)
      {
        auto.EditingFinished -= new EditingEventHandler(AutoEditableItemStyle_EditingFinished);
        AutoEditingEndEventArgs end = new AutoEditingEndEventArgs(auto, item);
        end.SaveChanges = finish == EditingFinishedType.Save;
        AutoEditingEndEventHandler endHandler = AutoEditingEnd;
        if (endHandler != null)
          endHandler(this, end);
        if (end.SaveChanges)
          item.Data = auto.EditData;
      }

      itemStyle.EditControl.Visible = false;
      Focus();
      RedrawForeground();
    }

    #endregion Editing

    #region Drawing

    protected override void DrawBackGround(Graphics gxBack)
    {
      Rectangle rc = new Rectangle(0, 0, Width, Height);
      if (m_bUseGradientBackground)
      {
        m_DrawingHelper.FillRoundedRect(gxBack, rc, 0, m_GradientBackground, Color.Empty, 1, GradientFillDirection.TopToBottom);
      }
      else
      {
        using (SolidBrush brush = new SolidBrush(BackColor))
          gxBack.FillRectangle(brush, rc);
      }
    }

    protected override void Draw(Graphics gxOff)
    {
      int top = -m_nOffsetY;
      for (int i = 0; i < m_Rows.Count && top < Height; i++)
      {
        RowStyle style = GetRowStyle(i);
        if (style == null)
          continue;
        if (top + style.RowHeight > 0)
          DrawRow(gxOff, i, style, new Point(m_nAnimationOffsetX, top));
        top += style.RowHeight;
      }

      if (m_ScrollbarAnimation != ScrollbarAnimationType.Off && GetRowsHeight() > ClientSize.Height)
        m_ScrollIndicator.Draw(gxOff);
    }

    private void DrawRow(Graphics gr, int rowIndex, RowStyle style, Point offset)
    {
      Rectangle rowBounds = new Rectangle(offset.X, offset.Y, Width, style.RowHeight);
      if (rowIndex == m_nSelectedIndex)
        m_DrawingHelper.FillRoundedRect(gr, rowBounds, m_nCursorRadius, m_CursorGradientBackground, Color.Empty, 1, GradientFillDirection.TopToBottom);

      for (int j = 0; j < style.ItemStyles.Count; j++)
      {
        ItemStyle itemStyle = style.ItemStyles[j];
        if (itemStyle == null)
          continue;
        RowItem item = GetRowItem(rowIndex, itemStyle, j);
        itemStyle.Draw(gr, item, offset, rowIndex == m_nPressedRow && itemStyle == m_PressedItemStyle);
      }

      using (Pen pen = new Pen(m_SeparatorColor))
        gr.DrawLine(pen, rowBounds.Left, rowBounds.Bottom - 1, rowBounds.Right, rowBounds.Bottom - 1);
    }

    private void Look_PropertyChanged(object sender, PropertyChangedEventArgs e)
    {
      RedrawForeground();
    }

    private void Background_PropertyChanged(object sender, PropertyChangedEventArgs e)
    {
      RedrawBackground();
    }

    protected override void OnBackColorChanged(EventArgs e)
    {
      base.OnBackColorChanged(e);
      RedrawBackground();
    }

    #endregion Drawing

    #region Scroll indicator

    private void ApplyScrollBarConfiguration()
    {
      EvreRex.Common.ScrollBar.ScrollBarConfiguration target = m_ScrollIndicator.ScrollBarConfiguration;
      target.Width = m_ScrollBarConfiguration.Width;
      target.Radius = m_ScrollBarConfiguration.Radius;
      target.ScrollThumbColor = m_ScrollBarConfiguration.ScrollBarColor;
      target.TrackLineVisible = m_ScrollBarConfiguration.TrackLineVisible;
      target.TrackLineColor = m_ScrollBarConfiguration.TrackLineColor;
      target.TrackLineWidth = m_ScrollBarConfiguration.TrackLineWidth;
    }

    private void ScrollBarConfiguration_PropertyChanged(object sender, PropertyChangedEventArgs e)
    {
      ApplyScrollBarConfiguration();
      RedrawForeground();
    }

    private void ApplyScrollbarAnimation()
    {
      EvreRex.Common.ScrollBar.ScrollBarConfiguration config = m_ScrollIndicator.ScrollBarConfiguration;
      m_ScrollIndicator.Visible = m_ScrollbarAnimation != ScrollbarAnimationType.Off;
      if (m_ScrollbarAnimation == ScrollbarAnimationType.OnWhileScrolling)
      {
        config.ScrollBarBehavior = ScrollBarVisibilityEnum.VisibleDuringScrolling;
        m_ScrollIndicator.Opacity = 0;
      }
      else
      {
        config.ScrollBarBehavior = ScrollBarVisibilityEnum.AlwaysVisible;
        m_ScrollIndicator.Opacity = config.MaxOpacity;
      }
    }

    #endregion Scroll indicator

    #region ITouchable, IScrollable

    private void SetOffsetY(int value)
    {
      if (m_nOffsetY == value)
        return;
      m_nOffsetY = value;
      RedrawForeground();
      EventHandler<ScrollingEventArgs> handler = Scrolling;
      if (handler != null)
        handler(this, new ScrollingEventArgs(new Point(0, value)));
    }

    Size ITouchable.ViewDimensions
    {
      get { return ClientSize; }
    }

    Size ITouchable.DocumentDimensions
    {
      get { return new Size(ClientSize.Width, GetRowsHeight()); }
    }

    /// <summary>The list scrolls only vertically.</summary>
    int ITouchable.OffsetX
    {
      get { return 0; }
      set { }
    }

    int ITouchable.OffsetY
    {
      get { return m_nOffsetY; }
      set { SetOffsetY(value); }
    }

    Point IScrollable.ScrollOffset
    {
      get { return new Point(0, m_nOffsetY); }
      set { SetOffsetY(value.Y); }
    }

    Size IScrollable.ViewDimension
    {
      get { return ClientSize; }
    }

    Size IScrollable.DocumentDimension
    {
      get { return new Size(ClientSize.Width, GetRowsHeight()); }
    }

    #endregion ITouchable, IScrollable

    protected override void Dispose(bool disposing)
    {
      if (disposing)
      {
        EndEditing(EditingFinishedType.Discard);
        DisposeTouchHandler();
        m_ScrollIndicator.Dispose();
        m_DrawingHelper.Dispose();
      }
      base.Dispose(disposing);
    }
  }
}
