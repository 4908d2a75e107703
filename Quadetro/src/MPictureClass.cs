/*
 * Declares a COM-creatable class whose methods have no managed bodies. Each call is forwarded by
 * the runtime through COM interop to the object registered under the class Guid, taking
 * coordinates as floats and colors as OLE_COLOR values. Text passes as BSTR, and DrawText takes a
 * TextOutFlags combination.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using stdole;

namespace Quadetro
{
    /// <summary>
    /// ComImport with this Guid makes `new MPictureClass()` create the COM object.
    /// ClassInterfaceType.None generates no class interface, so calls go through IMPicture or
    /// MPicture.
    /// </summary>
    [Guid("962CA686-1863-11D1-8961-0020AFD69FB5")]
    [ClassInterface(ClassInterfaceType.None)]
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class MPictureClass : IMPicture, MPicture
    {
        /// <summary>
        /// DispId 3 is the member id used by late-bound callers. FHidden hides it from type library
        /// browsers.
        /// </summary>
        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void Circle([In] int Step, [In] float X, [In] float Y, [In] float Radius, [In, ComAliasName("stdole.OLE_COLOR")] uint Color, [In] float Start, [In] float End, [In] float Aspect);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        public virtual extern void Cls();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(13)]
        public virtual extern void Line([In] int Flags, [In] float X1, [In] float Y1, [In] float X2, [In] float Y2, [In, ComAliasName("stdole.OLE_COLOR")] uint Color);
        /// <summary>
        /// Each Optional ref object marshals as a VARIANT. Callers may leave these out or pass
        /// Type.Missing to signal an absent argument.
        /// </summary>
        [DispId(14)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void PaintPicture([In, MarshalAs(UnmanagedType.Interface), ComAliasName("stdole.IPictureDisp")] IPictureDisp Picture, [In] float X1, [In] float Y1, [In, Optional, MarshalAs(UnmanagedType.Struct)] ref object Width1, [In, Optional, MarshalAs(UnmanagedType.Struct)] ref object Height1, [In, Optional, MarshalAs(UnmanagedType.Struct)] ref object X2, [In, Optional, MarshalAs(UnmanagedType.Struct)] ref object Y2, [In, Optional, MarshalAs(UnmanagedType.Struct)] ref object Width2, [In, Optional, MarshalAs(UnmanagedType.Struct)] ref object Height2, [In, Optional, MarshalAs(UnmanagedType.Struct)] ref object Opcode);
        /// <summary>
        /// The result is an OLE_COLOR carried as a uint.
        /// </summary>
        [DispId(15)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: ComAliasName("stdole.OLE_COLOR")]
        public virtual extern uint Point([In] float X, [In] float Y);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(16)]
        public virtual extern void PSet([In] int Step, [In] float X, [In] float Y, [In, ComAliasName("stdole.OLE_COLOR")] uint Color);
        /// <summary>
        /// The string crosses as a BSTR, and the float result comes back unchanged.
        /// </summary>
        [DispId(17)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern float TextHeight([In, MarshalAs(UnmanagedType.BStr)] string String);
        [DispId(18)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern float TextWidth([In, MarshalAs(UnmanagedType.BStr)] string String);
        /// <summary>
        /// Flags can OR several TextOutFlags bits, for example tfCenter | tfVertCenter = 0x5.
        /// </summary>
        [DispId(23)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void DrawText([In, MarshalAs(UnmanagedType.BStr)] string text, [In] float X1, [In] float Y1, [In] float X2, [In] float Y2, [In] TextOutFlags Flags);
    }
}
