/*
 * A three-valued flag: false, unknown or true, ordered -1, 0, 1.
 */
using System.Windows.Forms;
using Microsoft.Win32;

namespace DataSeries
{
    internal enum TriState
    {
        FALSE = -1,
        DUNNO = 0,
        TRUE = 1
    }
}
