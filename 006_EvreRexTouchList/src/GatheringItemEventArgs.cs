namespace EvreRex.TouchList
{
  using System;

  /// <summary>
  /// Represents the method that will handle the item gathering event.
  /// </summary>
  public delegate void GatheringItemEventHandler(object sender, GatheringItemEventArgs e);

  /// <summary>
  /// Custom event argument for the <code>ItemGathering</code> event.
  /// </summary>
  public class GatheringItemEventArgs : EventArgs
  {
    #region Fields

    /// <summary>
    /// The row index, style and selection state are fixed; a handler fills Item with the row data
    /// to display.
    /// </summary>
    private int m_RowIndex;

    private ItemStyle m_RowItemStyle;

    private bool m_IsSelectedRow;

    /// <summary>
    /// Stays null until a handler sets it.
    /// </summary>
    private RowItem m_Item;

    #endregion Fields

    #region Constructors

    /// <summary>
    /// Constructor.
    /// </summary>
    /// <param name="aRowIndex">The row index.</param>
    /// <param name="aRowItemStyle">The row item style.</param>
    /// <param name="anIsSelectedRow">Value, indicating whether or not the row is selected.</param>
    public GatheringItemEventArgs(
      int aRowIndex,
      ItemStyle aRowItemStyle,
      bool anIsSelectedRow)
    {
      this.m_RowIndex = aRowIndex;
      this.m_RowItemStyle = aRowItemStyle;
      this.m_IsSelectedRow = anIsSelectedRow;
    }
    #endregion Constructors

    #region RowIndex
    /// <summary>
    /// Gets the row index.
    /// </summary>
    public int RowIndex
    {
      get
      {
        return this.m_RowIndex;
      }
    }
    #endregion RowIndex

    #region RowItemStyle
    /// <summary>
    /// Gets the row item style.
    /// </summary>
    public ItemStyle RowItemStyle
    {
      get
      {
        return this.m_RowItemStyle;
      }
    }
    #endregion RowItemStyle

    #region IsSelectedRow
    /// <summary>
    /// Gets the value, indicating whether or not the row is selected.
    /// </summary>
    public bool IsSelectedRow
    {
      get
      {
        return this.m_IsSelectedRow;
      }
    }
    #endregion IsSelectedRow

    public RowItem Item
    {
      get
      {
        return this.m_Item;
      }
      set
      {
        this.m_Item = value;
      }
    }

  }
}
