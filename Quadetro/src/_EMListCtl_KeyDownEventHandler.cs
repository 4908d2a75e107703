/*
 * A handler matching _EMListCtl.KeyDown, which receives the key code and shift state as shorts.
 */
using System.Runtime.InteropServices;
using stdole;

namespace Quadetro
{
    [ComVisible(false)]
    public delegate void _EMListCtl_KeyDownEventHandler(short KeyCode, short Shift);
}
