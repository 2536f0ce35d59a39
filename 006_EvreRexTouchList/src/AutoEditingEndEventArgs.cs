namespace EvreRex.TouchList
{
  /// <summary>
  /// Represents the method that will handle the auto editing end event.
  /// </summary>
  public delegate void AutoEditingEndEventHandler(object sender, AutoEditingEndEventArgs e);

  /// <summary>
  /// Event argument that is passed in the <code>OnAutoEditingEnd</code>.
  /// </summary>
  public class AutoEditingEndEventArgs
  {
    #region Fields

    /// <summary>
    /// Holds the style and row whose inline edit is ending.
    /// </summary>
    private AutoEditableItemStyle m_AutoEditableItemStyle;

    private RowItem m_EditedRowItem;

    /// <summary>
    /// Defaults to true; a handler sets it to false to discard the typed value.
    /// </summary>
    private bool m_bSaveChanges = true;

    #endregion Fields

    /// <summary>
    /// Constructor.
    /// </summary>
    /// <param name="anAutoEditableItemStyle">The item style to edit.</param>
    /// <param name="aRowItem">The row item to edit.</param>
    public AutoEditingEndEventArgs(
      AutoEditableItemStyle anAutoEditableItemStyle,
      RowItem aRowItem)
    {
      m_AutoEditableItemStyle = anAutoEditableItemStyle;
      m_EditedRowItem = aRowItem;
    }

    #region ItemStyle

    public AutoEditableItemStyle AutoEditableItemStyle
    {
      get
      {
        return m_AutoEditableItemStyle;
      }
    }

    #endregion ItemStyle

    #region RowItem

    public RowItem EditedRowItem
    {
      get
      {
        return m_EditedRowItem;
      }
    }

    #endregion RowItem

    #region SaveChanges

    /// <summary>
    /// Value wheather to save changes or not.
    /// </summary>
    public bool SaveChanges
    {
      get
      {
        return m_bSaveChanges;
      }
      set
      {
        m_bSaveChanges = value;
      }
    }

    #endregion SaveChanges
  }
}
