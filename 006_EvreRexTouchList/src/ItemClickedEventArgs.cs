namespace EvreRex.TouchList
{
  using System;
  using System.Drawing;

  /// <summary>
  /// Represents the method that will handle the item clicked event.
  /// </summary>
  public delegate void ItemClickedEventHandler(object sender, ItemClickedEventArgs e);

  /// <summary>
  /// Event arguments that are passed in the OnItemClicked event,
  /// </summary>
  public class ItemClickedEventArgs : EventArgs
  {
    #region Fields

    private ItemStyle m_ItemStyle;

    /// <summary>
    /// Stays -1 only if a caller passes -1; the constructor always assigns it.
    /// </summary>
    private int m_RowIndex = -1;

    private RowItem m_RowItem;

    /// <summary>
    /// The drawing offset of the clicked row, so a handler can place a control over that row.
    /// </summary>
    private Point m_RowOffset;

    #endregion Fields

    #region Constructors

    /// <summary>
    /// Constructor.
    /// </summary>
    /// <param name="anItemStyle">The item style that is clicked.</param>
    /// <param name="aRowIndex">The row index.</param>
    /// <param name="aRowItem">The row item clicked.</param>
    /// <param name="aRowOffset">The row offset.</param>
    public ItemClickedEventArgs(ItemStyle anItemStyle, int aRowIndex, RowItem aRowItem, Point aRowOffset)
    {
      m_ItemStyle = anItemStyle;
      m_RowIndex = aRowIndex;
      m_RowItem = aRowItem;
      m_RowOffset = aRowOffset;
    }

    #endregion Constructors

    #region RowItem

    public RowItem RowItem
    {
      get
      {
        return m_RowItem;
      }
    }

    #endregion RowItem

    #region ItemStyle

    public ItemStyle ItemStyle
    {
      get
      {
        return m_ItemStyle;
      }
    }

    #endregion ItemStyle

    #region RowIndex

    public int RowIndex
    {
      get
      {
        return m_RowIndex;
      }
    }

    #endregion RowIndex

    #region RowOffset

    public Point RowOffset
    {
      get
      {
        return m_RowOffset;
      }
    }

    #endregion RowOffset
  }
}
