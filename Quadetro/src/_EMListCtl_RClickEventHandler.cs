/*
 * A parameterless handler matching _EMListCtl.RClick, kept out of COM exports.
 */
using System.Runtime.InteropServices;
using stdole;

namespace Quadetro
{
    [ComVisible(false)]
    public delegate void _EMListCtl_RClickEventHandler();
}
