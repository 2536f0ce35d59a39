namespace EvreRex.TouchList
{
  /// <summary>
  /// An editable item style that the list opens by itself on a tap and that reports through
  /// <see cref="EditingFinished"/> when the edit ends.
  /// </summary>
  public abstract class AutoEditableItemStyle : EditableItemStyle
  {
    /// <summary>
    /// Raised when the edit control ends the edit, with Save or Discard.
    /// </summary>
    public event EditingEventHandler EditingFinished;

    public AutoEditableItemStyle()
      : base()
    {
    }

    public AutoEditableItemStyle(AutoEditableItemStyle original)
      : base(original)
    {
    }

    /// <summary>
    /// The value held by the edit control: filled from the row item when editing begins and read
    /// back when it is saved.
    /// </summary>
    public abstract object EditData { get; set; }

    protected virtual void OnEditingFinished(EditingEventArgs e)
    {
      EditingEventHandler handler = EditingFinished;
      if (handler != null)
        handler(this, e);
    }
  }
}
