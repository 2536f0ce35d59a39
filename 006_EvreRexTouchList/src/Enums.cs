namespace EvreRex.TouchList
{
  /// <summary>
  /// Direction in which ReloadData(AnimationDirection, Rows) slides the new rows in. The zero
  /// value, which a variable that was never assigned holds, reloads without a slide.
  /// </summary>
  public enum AnimationDirection
  {
    /// <summary>The new rows come in from the right, moving left.</summary>
    Forward = 1,
    /// <summary>Same as <see cref="Forward"/>.</summary>
    Left = Forward,
    /// <summary>The new rows come in from the left, moving right.</summary>
    Backward = 2,
    /// <summary>Same as <see cref="Backward"/>.</summary>
    Back = Backward,
    /// <summary>Same as <see cref="Backward"/>.</summary>
    Right = Backward
  }

  /// <summary>
  /// When the list shows its scroll indicator.
  /// </summary>
  public enum ScrollbarAnimationType
  {
    /// <summary>No scroll indicator.</summary>
    Off = 0,
    /// <summary>Same as <see cref="Off"/>.</summary>
    never = Off,
    /// <summary>The indicator stays visible while the rows are taller than the list.</summary>
    Standard = 1,
    /// <summary>The indicator fades in while the list scrolls and fades out after.</summary>
    OnWhileScrolling = 2,
    /// <summary>Same as <see cref="OnWhileScrolling"/>.</summary>
    enabled = OnWhileScrolling
  }

  /// <summary>
  /// How a selection came about.
  /// </summary>
  public enum SelectionType
  {
    Unknown = 0,
    /// <summary>A tap on the row.</summary>
    Tap,
    /// <summary>SelectedIndex was set by code.</summary>
    Programmatic
  }

  /// <summary>
  /// How an in-place edit ends: keep the typed value or drop it.
  /// </summary>
  public enum EditingFinishedType
  {
    Save,
    Discard
  }

  /// <summary>
  /// Kind of change an <see cref="ItemStyleChangedEventArgs"/> reports.
  /// </summary>
  public enum ItemChangeType
  {
    ContentChanged,
    DimensionsChanged,
    ItemStyleInserted,
    OneItemStyleRemoved,
    AllItemStylesRemoved
  }
}
