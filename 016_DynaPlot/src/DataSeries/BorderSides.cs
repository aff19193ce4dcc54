/*
 * Bit flags naming the sides of a rectangular border, combinable with bitwise OR.
 */
using System;
using System.Windows.Forms;
using DataSeries;

namespace DataSeries
{
    [Flags()]
    internal enum BorderSides
    {
        None = 0,
        Left = 1,
        Right = 2,
        Bottom = 4,
        Top = 8,
        ALL = 16
    };
}
