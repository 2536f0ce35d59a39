/*
 * Parses an array of pipe-separated strings into LiteRowItems and serves them, per row and per
 * column, through GatheringItem. Setting Items rebuilds the row list at once. A string that fails
 * to parse is reported in a message box and left out, so every later row moves up one index.
 * GatheringItem reads the DisplayMember of the style asking and returns the matching part of that
 * row.
 */
namespace EvreRex.TouchList
{
  using System;
  using System.Collections.Generic;
  using System.Windows.Forms;

  using EvreRex.Common;

  /// <summary>
  /// Provides row items parsed from pipe-separated item strings
  /// (left image index, main text, sub text, right image index).
  /// </summary>
  class GatheringManager : IGatheringItem
  {
    #region m_RowStyleStack
    /// <summary>
    /// Parsed rows, cleared and rebuilt on each Items assignment.
    /// </summary>
    internal List<LiteRowItem> m_Rows = new List<LiteRowItem>();
    #endregion

    #region Constructors

    public GatheringManager() { }

    #endregion Constructors

    #region Items

    private string[] m_Items;

    internal string[] Items
    {
      get
      {
        return this.m_Items;
      }
      set
      {
        this.m_Items = value;
        // Parsing runs immediately and reads the array's length, so the array must not be null.
        GetGatheringRows();
      }
    }

    #endregion Items

    #region ImageList

    internal PngImageList m_ImageList;

    #endregion ImageList

    #region GetGatheringRows()
    private void GetGatheringRows()
    {
      m_Rows.Clear();

      for (int i = 0; i < m_Items.Length; i++)
      {
        LiteRowItem item = GetRowItem(m_Items[i]);
        if (item.IsEmpty)
        {
          // The number shown is the position in the input array, which differs from the row index
          // once an earlier item has been skipped.
          MessageBox.Show("Bad item gathering parameters provided for the " + i.ToString() + " item!", "Bad item gathering.", MessageBoxButtons.OK, MessageBoxIcon.Warning, System.Windows.Forms.MessageBoxDefaultButton.Button1);
        }
        else
        {
          m_Rows.Add(item);
        }

      }
    }
    #endregion

    #region GetRowItem()
    private LiteRowItem GetRowItem(string s)
    {
      string[] parts;
      LiteRowItem item;

      // Example: "0|Title|Sub|2" gives left image 0, texts "Title" and "Sub" and right image 2;
      // parts after the fourth are ignored.
      parts = s.Split('|');

      item = new LiteRowItem();

      // this is a bad situation here...
      if (parts.Length < 4)
      {
        // With fewer than four parts the item is returned without IsEmpty being set to false.
        return item;
      }

      // A non-numeric or empty index makes Convert throw a FormatException; the item stays empty.
      try
      {
        // Both indexes must parse before any text is taken, so a bad right index also discards the
        // item.
        item.LeftImageIndex = Convert.ToInt32(parts[0]);
        item.RightImageIndex = Convert.ToInt32(parts[3]);
      }
      catch (FormatException)
      {
        return item;
      }
      item.Text1 = parts[1];
      item.Text2 = parts[2];
      item.IsEmpty = false;

      return item;
    }
    #endregion

    #region GatheringItem()
    public void GatheringItem(out RowItem item, int aRowIndex, ItemStyle aRowItemStyle, bool anIsSelectedRow)
    {
      item = new RowItem();

      // A row past the end gets a RowItem whose Data was never set.
      if (aRowIndex >= m_Rows.Count)
      {
        return;
      }

      // per item replacing
      switch (aRowItemStyle.DisplayMember)
      {
        case "LeftImage":
          {
            item.Data = (int)m_Rows[aRowIndex].LeftImageIndex;
            break;
          }
        case "Main":
          {
            item.Data = (string)m_Rows[aRowIndex].Text1;
            break;
          }
        case "SubText":
          {
            item.Data = (string)m_Rows[aRowIndex].Text2;
            break;
          }
        case "RightImage":
          {
            item.Data = (int)m_Rows[aRowIndex].RightImageIndex;
            break;
          }
      }
    }

    #endregion GatheringItem()

  }
}
