namespace EvreRex.TouchList
{
  /// <summary>
  /// Represents the method that will handle the editing begun event.
  /// </summary>
  public delegate void EditingBegunEventHandler(object sender, EditingBegunEventArgs e);

  /// <summary>
  /// Event argument that is passed in the <code>OnEditingBegun</code>.
  /// </summary>
  public class EditingBegunEventArgs
  {
    #region Fields

    /// <summary>
    /// Holds the style and row for which editing has already started; both are read-only.
    /// </summary>
    private EditableItemStyle m_EditableItemStyle;

    private RowItem m_EditedRowItem;

    #endregion Fields

    /// <summary>
    /// Constructor.
    /// </summary>
    /// <param name="anEditableItemStyle">The item style, which editing has begun.</param>
    /// <param name="aRowItem">The row item, which editing has begun.</param>
    public EditingBegunEventArgs(
      EditableItemStyle anEditableItemStyle,
      RowItem aRowItem)
    {
      m_EditableItemStyle = anEditableItemStyle;
      m_EditedRowItem = aRowItem;
    }

    #region ItemStyle

    public EditableItemStyle EditableItemStyle
    {
      get
      {
        return m_EditableItemStyle;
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
  }
}
