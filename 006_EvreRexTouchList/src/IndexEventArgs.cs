/*
 * Carries an old and a new index, both fixed at construction, together with a writable Cancel
 * field that an index-change handler can set.
 */
namespace EvreRex.TouchList
{
  using System;

  public delegate void IndexEventHandler(object sender, IndexEventArgs e);

  public class IndexEventArgs : EventArgs
  {
    #region Fields

    private int m_nOldIndex;

    private int m_nNewIndex;

    public bool Cancel;

    #endregion Fields

    #region Constructors

    public IndexEventArgs(int nOldIndex, int nNewIndex)
    {
      m_nOldIndex = nOldIndex;
      m_nNewIndex = nNewIndex;
    }

    #endregion Constructors

    #region OldIndex

    public int OldIndex
    {
      get
      {
        return m_nOldIndex;
      }
    }

    #endregion OldIndex

    #region NewIndex

    public int NewIndex
    {
      get
      {
        return m_nNewIndex;
      }
    }

    #endregion NewIndex
  }
}
