/*
 * Bullet shapes that can mark a point, each with a fixed numeric value.
 */
namespace EvreRex.LineChart
{
    public enum ChartBullet
    {
        Point = 0,
        Diamond = 1,
        Square = 2,
        Triangle = 3,
        X = 4,
        Star = 5,
        Circle = 6,
        Plus = 7
    }
}
