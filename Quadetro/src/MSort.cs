/*
 * Declares a dual COM interface with one method that compares two BSTR strings for a column.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Quadetro
{
    [Guid("24FCC9E3-3F67-11D1-8974-0020AFD69FB5")]
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface MSort
    {
        /// <summary>
        /// Because the interface is dual, this is reachable by vtable or through IDispatch as
        /// DispId 1.
        /// </summary>
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        short CompareColumns([MarshalAs(UnmanagedType.BStr)] string Str1, [MarshalAs(UnmanagedType.BStr)] string Strl2, short Column);
    }
}
