/*
 * Caches one SolidBrush per Color in a static Hashtable: the first request for a color creates and
 * stores a brush, and later requests return that same instance. Dispose empties the cache.
 */
namespace EvreRex.TouchList
{
  using System.Drawing;
  using System.Collections;

  internal class Brushes
  {
    static Hashtable s_HashBrushes;

    #region GetSolidBrush()

    static Brushes()
    {
      s_HashBrushes = new Hashtable();
    }

    public static SolidBrush GetSolidBrush(Color color)
    {
      if (s_HashBrushes[color] != null)
      {
        return (SolidBrush)s_HashBrushes[color];
      }
      SolidBrush resultBrush = new SolidBrush(color);
      s_HashBrushes[color] = resultBrush;
      return resultBrush;
    }

    #endregion GetSolidBrush()

    #region Dispose()

    public static void Dispose()
    {
      s_HashBrushes.Clear();
    }

    #endregion Dispose()
  }
}
