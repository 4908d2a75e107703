/*
 * A handler matching _EMListCtl.KeyPress, which receives one short character code.
 */
using System.Runtime.InteropServices;
using stdole;

namespace Quadetro
{
    [ComVisible(false)]
    public delegate void _EMListCtl_KeyPressEventHandler(short KeyAscii);
}
