/*
 * A handler matching _EMListCtl.KeyUp, which receives the key code and shift state as shorts.
 */
using System.Runtime.InteropServices;
using stdole;

namespace Quadetro
{
    [ComVisible(false)]
    public delegate void _EMListCtl_KeyUpEventHandler(short KeyCode, short Shift);
}
