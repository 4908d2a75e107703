/*
 * A parameterless handler matching _EMListCtl.DblClick, kept out of COM exports.
 */
using System.Runtime.InteropServices;
using stdole;

namespace Quadetro
{
    [ComVisible(false)]
    public delegate void _EMListCtl_DblClickEventHandler();
}
