namespace EvreRex.TouchList
{
  /// <summary>
  /// A data source that hands the list one row item per row and item style.
  /// </summary>
  public interface IGatheringItem
  {
    /// <summary>
    /// Supplies the item for the given row and item style.
    /// </summary>
    void GatheringItem(out RowItem item, int aRowIndex, ItemStyle aRowItemStyle, bool anIsSelectedRow);
  }
}
