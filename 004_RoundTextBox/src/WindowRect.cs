/*
 * Holds four int edge coordinates, laid out in order Left, Top, Right, Bottom.
 */
using System.Windows.Forms;
struct WindowRect {
    public int Left;
    public int Top;
    public int Right;
    public int Bottom;
}
