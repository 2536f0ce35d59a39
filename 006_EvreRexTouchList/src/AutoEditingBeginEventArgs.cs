namespace EvreRex.TouchList
{
  /// <summary>
  /// Represents the method that will handle the auto editing begin event.
  /// </summary>
  public delegate void AutoEditingBeginEventHandler(object sender, AutoEditingBeginEventArgs e);

  /// <summary>
  /// Event argument that is passed in the <code>OnAutoEditingBegin</code>.
  /// </summary>
  public class AutoEditingBeginEventArgs
  {
    #region Fields

    /// <summary>
    /// Holds the style and row whose inline edit is about to start.
    /// </summary>
    private AutoEditableItemStyle m_AutoEditableItemStyle;

    private RowItem m_EditedRowItem;

    /// <summary>
    /// Defaults to true; a handler sets it to false to cancel the edit before it begins.
    /// </summary>
    private bool m_bShouldBeginEditing = true;

    #endregion Fields

    /// <summary>
    /// Constructor.
    /// </summary>
    /// <param name="anAutoEditableItemStyle">The item style to edit.</param>
    /// <param name="aRowItem">The row item to edit.</param>
    public AutoEditingBeginEventArgs(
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

    #region ShouldBeginEditing

    /// <summary>
    /// The value wheather to begin editing or not.
    /// </summary>
    public bool ShouldEditingBegin
    {
      get
      {
        return m_bShouldBeginEditing;
      }
      set
      {
        m_bShouldBeginEditing = value;
      }
    }

    #endregion ShouldBeginEditing
  }
}
