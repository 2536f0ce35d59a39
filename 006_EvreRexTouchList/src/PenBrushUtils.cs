/*
 * Caches one SolidBrush and one Pen per Color in static tables that are never emptied, so callers
 * share the returned objects and must not dispose them. Keys use Color equality, so a named colour
 * and an ARGB-built colour of the same value get separate entries.
 */
using System.Collections;
using System.Drawing;

namespace EvreRex.TouchList
{
    class PenBrushUtils
    {
        public PenBrushUtils()
        {
        }

        public static Hashtable m_Brushes = new Hashtable();
        public static Hashtable m_Pens = new Hashtable();

        public static SolidBrush GetSolidBrush(Color color)
        {
            if (!m_Brushes.ContainsKey(color))
                m_Brushes.Add(color, new SolidBrush(color));

            return (m_Brushes[color] as SolidBrush);
        }

        public static Pen GetPen(Color color)
        {
            if (!m_Pens.ContainsKey(color))
                m_Pens.Add(color, new Pen(color));

            return (m_Pens[color] as Pen);
        }


    }
}
