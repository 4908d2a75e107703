/*
 * A handler matching _EMListCtl.MouseUp, with X and Y given as pixel positions; it is not visible
 * to COM.
 */
using System.Runtime.InteropServices;
using stdole;

namespace Quadetro
{
    [ComVisible(false)]
    public delegate void _EMListCtl_MouseUpEventHandler(short Button, short Shift, [ComAliasName("stdole.OLE_XPOS_PIXELS")] int X, [ComAliasName("stdole.OLE_YPOS_PIXELS")] int Y);
}
