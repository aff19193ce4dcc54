/*
 * Chooses one of three positions, right, on top or left.
 */
using System.Windows.Forms;

namespace DataSeries
{
    internal enum Placement
    {
        Right = -1,
        OnTop = 0,
        Left = 1
    }
}
