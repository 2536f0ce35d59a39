namespace EvreRex.TouchList
{
  using System.Drawing;

  /// <summary>
  /// An item style whose content can be taller than its bounds.
  /// </summary>
  public interface IScrollableItemStyle
  {
    /// <summary>Size of the whole content of the item.</summary>
    Size GetDocumentDimensions(Graphics gr, RowItem rowItem);

    /// <summary>Size of the visible part of the item.</summary>
    Size GetViewDimensions(Graphics gr);

    /// <summary>Whether the content scrolls inside the item.</summary>
    bool ScrollingEnabled { get; set; }
  }
}
