using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using stdole;

namespace Quadetro
{
    /// <summary>
    /// Runtime-callable wrapper for the list control. Members are extern InternalCall stubs, so
    /// every call goes to the COM object through the listed DispIds; a DispId must match the type
    /// library or the call reaches the wrong member.
    /// </summary>
    [ComImport, ComSourceInterfaces("Quadetro._EMListCtl\0\0"), Guid("9FE255DF-F32E-11D0-9E15-444553540000"), TypeLibType(2), ClassInterface(ClassInterfaceType.None)]
    public class MListClass : IMListCtl, MList, _EMListCtl_Event
    {
        /// <summary>
        /// DispId -512 is the standard OLE Automation Font property; a "let_" accessor assigns the
        /// font by value, so the control receives the IFontDisp rather than holding a settable
        /// reference.
        /// </summary>
        [DispId(-512), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        public virtual extern void let_Font([In, MarshalAs(UnmanagedType.Interface)] [ComAliasName("stdole.IFontDisp")] IFontDisp ppFont);
        /// <summary>
        /// Index is an optional VARIANT passed by ref; leaving it missing is how the caller omits
        /// the position.
        /// </summary>
        [DispId(14), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void AddItem(
            [MarshalAs(UnmanagedType.BStr)] string Item,
            [Optional, MarshalAs(UnmanagedType.Struct)] ref object Index);
        [DispId(16), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RemoveItem(int Index);
        [DispId(17), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void ReplaceItem([MarshalAs(UnmanagedType.BStr)] string NewItem, int Index);
        /// <summary>
        /// TypeLibFunc(0x40) marks this member hidden in the type library, so object browsers do
        /// not list it, but it stays callable.
        /// </summary>
        [DispId(0x18), MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(0x40)]
        public virtual extern void MakeDirty();
        [DispId(0x19), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();
        /// <summary>
        /// Each colour getter and its setter share one DispId and differ only as property get and
        /// put; changing one without the other splits the property. Values are OLE_COLOR carried as
        /// uint.
        /// </summary>
        [DispId(0x1e), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        [return: ComAliasName("stdole.OLE_COLOR")]
        public virtual extern uint get_ItemForeColor(int Index);
        
        [DispId(0x1e), SpecialName, MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_ItemForeColor([In] int Index, [In, ComAliasName("stdole.OLE_COLOR")] uint pVal);
        [DispId(0x1f), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        [return: ComAliasName("stdole.OLE_COLOR")]
        public virtual extern uint get_ItemBackColor([In] int Index);
        [DispId(0x1f), SpecialName, MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_ItemBackColor([In] int Index, [In, ComAliasName("stdole.OLE_COLOR")] uint pVal);
        [DispId(0x20), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        [return: ComAliasName("stdole.OLE_COLOR")]
        public virtual extern uint get_ItemHiliteColor([In] int Index);
        [DispId(0x20), SpecialName, MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_ItemHiliteColor([In] int Index, [In, ComAliasName("stdole.OLE_COLOR")] uint pVal);

        [DispId(0x21), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        [return: ComAliasName("stdole.OLE_COLOR")]
        public virtual extern uint get_ItemHiliteTextColor([In] int Index);

        [DispId(0x21), SpecialName, MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_ItemHiliteTextColor([In] int Index, [In, ComAliasName("stdole.OLE_COLOR")] uint pVal);

        /// <summary>
        /// ItemData is a VARIANT per item; the returned object is whatever VARIANT the control
        /// stored for that index.
        /// </summary>
        [DispId(0x27), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object get_ItemData(int Index);

        [DispId(0x27), SpecialName, MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_ItemData(int Index, [In, MarshalAs(UnmanagedType.Struct)] object pVal);

        /// <summary>
        /// DispId -552 is the standard OLE Automation AboutBox member.
        /// </summary>
        [DispId(-552), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void About();

        /// <summary>
        /// Items and Index both travel as VARIANTs, so the managed object must be something COM can
        /// marshal as a VARIANT, such as an array for Items.
        /// </summary>
        [DispId(0x2d), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void PutItems([In, MarshalAs(UnmanagedType.Struct)] ref object Items, [Optional, In, MarshalAs(UnmanagedType.Struct)] ref object Index);

        [DispId(0x2f), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Refresh();
        /// <summary>
        /// Selected is an indexed property: get and put share DispId 0x30 and take the item index
        /// as the first argument.
        /// </summary>
        [DispId(0x30), SpecialName, MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool get_Selected(int Index);
        [DispId(0x30), SpecialName, MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_Selected(int Index, [In] bool pVal);

    }
    /// <summary>
    /// TypeLibType(0x10c0) marks this interface dual, hidden from browsers, and non-extensible, so
    /// it can be called through its vtable as well as by dispatch. The member order here must
    /// follow the type library's vtable order.
    /// </summary>
    [ComImport, Guid("9FE255DE-F32E-11D0-9E15-444553540000"), TypeLibType(0x10c0)]
    public interface IMListCtl
    {
        /// <summary>
        /// Declared in the same order as MListClass; for a vtable interface, reordering these
        /// members would send calls to the wrong slots.
        /// </summary>
        [DispId(-512), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        void let_Font([In, MarshalAs(UnmanagedType.Interface)][ComAliasName("stdole.IFontDisp")] IFontDisp ppFont);
        [DispId(14), MethodImpl(MethodImplOptions.InternalCall)]
        void AddItem([MarshalAs(UnmanagedType.BStr)] string Item, [Optional, MarshalAs(UnmanagedType.Struct)] ref object Index);
        [DispId(16), MethodImpl(MethodImplOptions.InternalCall)]
        void RemoveItem(int Index);
        [DispId(17), MethodImpl(MethodImplOptions.InternalCall)]
        void ReplaceItem([MarshalAs(UnmanagedType.BStr)] string NewItem, int Index);
        [DispId(0x18), TypeLibFunc(0x40), MethodImpl(MethodImplOptions.InternalCall)]
        void MakeDirty();
        [DispId(0x19), MethodImpl(MethodImplOptions.InternalCall)]
        void Clear();
        [DispId(0x1e), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        [return: ComAliasName("stdole.OLE_COLOR")]
        uint get_ItemForeColor(int Index);
        [DispId(0x1e), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        void set_ItemForeColor([In] int Index, [In, ComAliasName("stdole.OLE_COLOR")] uint pVal);
        [DispId(0x1f), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        [return: ComAliasName("stdole.OLE_COLOR")]
        uint get_ItemBackColor([In] int Index);
        [DispId(0x1f), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        void set_ItemBackColor([In] int Index, [In, ComAliasName("stdole.OLE_COLOR")] uint pVal);
        [DispId(0x20), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        [return: ComAliasName("stdole.OLE_COLOR")]
        uint get_ItemHiliteColor([In] int Index);
        [DispId(0x20), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        void set_ItemHiliteColor([In] int Index, [In, ComAliasName("stdole.OLE_COLOR")] uint pVal);
        [DispId(0x21), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        [return: ComAliasName("stdole.OLE_COLOR")]
        uint get_ItemHiliteTextColor([In] int Index);
        [DispId(0x21), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        void set_ItemHiliteTextColor([In] int Index, [In, ComAliasName("stdole.OLE_COLOR")] uint pVal);
        [DispId(0x27), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        [return: MarshalAs(UnmanagedType.Struct)]
        object get_ItemData(int Index);
        [DispId(0x27), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        void set_ItemData(int Index, [In, MarshalAs(UnmanagedType.Struct)] object pVal);
        [DispId(-552), MethodImpl(MethodImplOptions.InternalCall)]
        void About();
        [DispId(0x2d), MethodImpl(MethodImplOptions.InternalCall)]
        void PutItems([In, MarshalAs(UnmanagedType.Struct)] ref object Items, [Optional, In, MarshalAs(UnmanagedType.Struct)] ref object Index);
        [DispId(0x2f), MethodImpl(MethodImplOptions.InternalCall)]
        void Refresh();
        [DispId(0x30), SpecialName, MethodImpl(MethodImplOptions.InternalCall)]
        bool get_Selected(int Index);
        [DispId(0x30), SpecialName, MethodImpl(MethodImplOptions.InternalCall)]
        void set_Selected(int Index, [In] bool pVal);
    }
    /// <summary>
    /// Callback interface for owner-drawn columns. Each member returns a bool to the control, so
    /// callers painting rows themselves answer through these values.
    /// </summary>
    [ComImport, TypeLibType(0x10c0), Guid("962CA683-1863-11D1-8961-0020AFD69FB5")]
    public interface MListPaint
    {
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
        bool PaintColumn([In, MarshalAs(UnmanagedType.Interface)] Quadetro.MPicture MPicture, [In] int Item, [In] int Column, [In] bool Selected);
        /// <summary>
        /// ItemHeight is in/out: the control passes the current row height in and reads back any
        /// value the implementer writes.
        /// </summary>
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
        bool ItemHeight([In] int Item, [In, Out] ref short ItemHeight);
    }
    /// <summary>
    /// Coclass wrapper for the paint callback; like MListClass it forwards every call to the COM
    /// object by DispId.
    /// </summary>
    [ComImport, ClassInterface(ClassInterfaceType.None), Guid("962CA684-1863-11D1-8961-0020AFD69FB5"), TypeLibType(2)]
    public class IMListPaintClass : MListPaint, IMListPaint
    {
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool PaintColumn([In, MarshalAs(UnmanagedType.Interface)] MPicture MPicture, [In] int Item, [In] int Column, [In] bool Selected);

        [DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool ItemHeight([In] int Item, [In, Out] ref short ItemHeight);
    }

    /// <summary>
    /// Callback interface for drawing the caption area; CaptionHeight, like ItemHeight, takes the
    /// height by ref so the callee can change it.
    /// </summary>
    [ComImport, TypeLibType(0x10c0), Guid("50D513C3-3DEA-11D1-8974-0020AFD69FB5")]
    public interface MCaptionPaint
    {
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
        bool PaintCaption([MarshalAs(UnmanagedType.Interface)] Quadetro.MPicture MPicture);
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
        bool CaptionHeight(ref short Height);
    }
    /// <summary>
    /// Drawing surface handed to the paint callbacks. Coordinates are floats and colours are
    /// OLE_COLOR as uint.
    /// </summary>
    [ComImport, TypeLibType(0x10c0), Guid("962CA685-1863-11D1-8961-0020AFD69FB5")]
    public interface IMPicture
    {
        /// <summary>
        /// Hidden in the type library through TypeLibFunc(0x40), yet still callable through the
        /// interface.
        /// </summary>
        [DispId(3), TypeLibFunc(0x40), MethodImpl(MethodImplOptions.InternalCall)]
        void Circle([In] int Step, [In] float X, [In] float Y, [In] float Radius, [In, ComAliasName("stdole.OLE_COLOR")] uint Color, [In] float Start, [In] float End, [In] float Aspect);
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
        void Cls();
        [DispId(13), MethodImpl(MethodImplOptions.InternalCall)]
        void Line([In] int Flags, [In] float X1, [In] float Y1, [In] float X2, [In] float Y2, [In, ComAliasName("stdole.OLE_COLOR")] uint Color);
        /// <summary>
        /// Every argument after Y1 is an optional VARIANT by ref; a missing one lets the surface
        /// apply its own default for that size, offset or opcode.
        /// </summary>
        [DispId(14), MethodImpl(MethodImplOptions.InternalCall)]
        void PaintPicture([In, MarshalAs(UnmanagedType.Interface)][ComAliasName("stdole.IPictureDisp")] IPictureDisp Picture, [In] float X1, [In] float Y1, [In, MarshalAs(UnmanagedType.Struct), Optional] ref object Width1, [In, MarshalAs(UnmanagedType.Struct), Optional] ref object Height1, [In, MarshalAs(UnmanagedType.Struct), Optional] ref object X2, [In, MarshalAs(UnmanagedType.Struct), Optional] ref object Y2, [In, MarshalAs(UnmanagedType.Struct), Optional] ref object Width2, [In, MarshalAs(UnmanagedType.Struct), Optional] ref object Height2, [In, MarshalAs(UnmanagedType.Struct), Optional] ref object Opcode);
        [DispId(15), MethodImpl(MethodImplOptions.InternalCall)]
        [return: ComAliasName("stdole.OLE_COLOR")]
        uint Point([In] float X, [In] float Y);
        [DispId(0x10), MethodImpl(MethodImplOptions.InternalCall)]
        void PSet([In] int Step, [In] float X, [In] float Y, [In, ComAliasName("stdole.OLE_COLOR")] uint Color);
        [DispId(0x11), MethodImpl(MethodImplOptions.InternalCall)]
        float TextHeight([In, MarshalAs(UnmanagedType.BStr)] string String);
        [DispId(0x12), MethodImpl(MethodImplOptions.InternalCall)]
        float TextWidth([In, MarshalAs(UnmanagedType.BStr)] string String);
        [DispId(0x17), MethodImpl(MethodImplOptions.InternalCall)]
        void DrawText([In, MarshalAs(UnmanagedType.BStr)] string text, [In] float X1, [In] float Y1, [In] float X2, [In] float Y2, [In] Quadetro.TextOutFlags Flags);
    }
    /// <summary>
    /// Wrapper for a caller-supplied column comparer. CompareColumns returns a short that the list
    /// uses to order two cell strings of the given column.
    /// </summary>
    [ComImport, Guid("24FCC9E4-3F67-11D1-8974-0020AFD69FB5"), ClassInterface(ClassInterfaceType.None), TypeLibType(2)]
    public class IMSortClass : MSort, IMSort
    {
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern short CompareColumns([MarshalAs(UnmanagedType.BStr)] string Str1, [MarshalAs(UnmanagedType.BStr)] string Strl2, short Column);
    }
  
}
