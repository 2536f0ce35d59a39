/*
 * Two layout directions, horizontal and vertical, with fixed numeric values.
 */
namespace EvreRex.LineChart
{
    public enum Orientation
    {
        Horizontal = 0,
        Vertical = 1
    }
}
