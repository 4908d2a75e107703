/*
 * Declares the COM interop surface of a list control. MListClass wraps the control object and
 * IMListCtl is its dual interface. MListPaint, MCaptionPaint and IMPicture are the callbacks for
 * owner drawing and the surface they draw on, and IMSortClass wraps a column comparer. A caller
 * creates MListClass and fills it through AddItem, PutItems or set_List, then reads and styles
 * items by index. All list and selection state lives in the COM object, and the managed classes
 * only forward each call by DispId. Events are attached through add_/remove_ pairs, and paint
 * callbacks receive the drawing surface to render into.
 */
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
    [ComImport, ComSourceInterfaces("Quadetro._EMListCtl\0\0"), Guid("9FE255DF-F32E-11D0-9E15-444553540000"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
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
        /// <summary>
        /// RemoveItem takes a plain int index rather than a VARIANT, so unlike AddItem it has no
        /// optional form and the caller must always name the item to remove.
        /// </summary>
        [DispId(16), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RemoveItem(int Index);
        /// <summary>
        /// ReplaceItem puts the new text first and the index second, while set_List takes the index
        /// first, so swapping the two calls means reordering the arguments.
        /// </summary>
        [DispId(17), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void ReplaceItem([MarshalAs(UnmanagedType.BStr)] string NewItem, int Index);
        /// <summary>
        /// FHidden hides this member in the type library, so object browsers do not list it, but it
        /// stays callable.
        /// </summary>
        [DispId(0x18), MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void MakeDirty();
        /// <summary>
        /// Clear takes no arguments and forwards straight to DispId 0x19; what remains afterwards,
        /// such as ListCount, is whatever the control reports next.
        /// </summary>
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
        
        /// <summary>
        /// Under the property-put convention the index comes first and the new value last, so pVal
        /// is the colour being assigned to row Index.
        /// </summary>
        [DispId(0x1e), SpecialName, MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_ItemForeColor([In] int Index, [In, ComAliasName("stdole.OLE_COLOR")] uint pVal);
        /// <summary>
        /// Per-item back colour uses the same index-then-value layout as ItemForeColor, with DispId
        /// 0x1f shared by both accessors.
        /// </summary>
        [DispId(0x1f), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        [return: ComAliasName("stdole.OLE_COLOR")]
        public virtual extern uint get_ItemBackColor([In] int Index);
        /// <summary>
        /// OLE_COLOR keeps red in the low byte, so pure red is 0x000000FF and pure blue is
        /// 0x00FF0000, which is BGR order rather than the RGB order of System.Drawing.Color.ToArgb.
        /// </summary>
        [DispId(0x1f), SpecialName, MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_ItemBackColor([In] int Index, [In, ComAliasName("stdole.OLE_COLOR")] uint pVal);
        /// <summary>
        /// The highlight colour for one row is read by its index; the list-wide HiliteColor
        /// property at DispId 28 is a separate value.
        /// </summary>
        [DispId(0x20), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        [return: ComAliasName("stdole.OLE_COLOR")]
        public virtual extern uint get_ItemHiliteColor([In] int Index);
        /// <summary>
        /// The put accessor shares DispId 0x20 with get_ItemHiliteColor, so a COM client sees one
        /// indexed property rather than two methods.
        /// </summary>
        [DispId(0x20), SpecialName, MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_ItemHiliteColor([In] int Index, [In, ComAliasName("stdole.OLE_COLOR")] uint pVal);

        /// <summary>
        /// The text colour used when the row is highlighted, read per item under DispId 0x21,
        /// separate from the list-wide HiliteTextColor at DispId 29.
        /// </summary>
        [DispId(0x21), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        [return: ComAliasName("stdole.OLE_COLOR")]
        public virtual extern uint get_ItemHiliteTextColor([In] int Index);

        /// <summary>
        /// Writes the highlighted-text colour for one row; the index and the colour travel as
        /// separate arguments, so one call changes one row only.
        /// </summary>
        [DispId(0x21), SpecialName, MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_ItemHiliteTextColor([In] int Index, [In, ComAliasName("stdole.OLE_COLOR")] uint pVal);

        /// <summary>
        /// ItemData is a VARIANT per item; the returned object is whatever VARIANT the control
        /// stored for that index.
        /// </summary>
        [DispId(0x27), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object get_ItemData(int Index);

        /// <summary>
        /// pVal is marshalled as a VARIANT, so a boxed int arrives as VT_I4, a string as VT_BSTR
        /// and null as VT_EMPTY; get_ItemData hands back the same kind of VARIANT converted to a
        /// managed object.
        /// </summary>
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

        /// <summary>
        /// Refresh forwards a parameterless call at DispId 0x2f; any repaint it triggers happens
        /// inside the control.
        /// </summary>
        [DispId(0x2f), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Refresh();
        /// <summary>
        /// Selected is an indexed property: get and put share DispId 0x30 and take the item index
        /// as the first argument.
        /// </summary>
        [DispId(0x30), SpecialName, MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool get_Selected(int Index);
        /// <summary>
        /// The bool is passed as a COM Boolean under the runtime's default interop marshalling, so
        /// true arrives as -1 and false as 0 on the control side.
        /// </summary>
        [DispId(0x30), SpecialName, MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_Selected(int Index, [In] bool pVal);
        /// <summary>
        /// A string return with no MarshalAs attribute still marshals as a BSTR by COM interop
        /// default, so the text of row Index comes back as a managed string.
        /// </summary>
        [DispId(18), SpecialName, MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern string get_List(int Index);
        /// <summary>
        /// Writing List(Index) replaces a row's text by index, the same effect ReplaceItem offers
        /// with its arguments in the opposite order.
        /// </summary>
        [DispId(18), SpecialName, MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void set_List(int Index, [In, MarshalAs(UnmanagedType.BStr)] string pVal);
        /// <summary>
        /// DispId -501 is the standard OLE BackColor property, so containers that set ambient or
        /// standard colours reach this property without knowing the control's own DispIds.
        /// </summary>
        [DispId(-501), ComAliasName("stdole.OLE_COLOR")] public virtual extern uint BackColor { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        /// <summary>
        /// The Font property shares DispId -512 with let_Font, so both the property accessors and
        /// let_Font reach the same font on the control.
        /// </summary>
        [DispId(-512), ComAliasName("stdole.IFontDisp")] public virtual extern IFontDisp Font { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        /// <summary>
        /// DispId -513 is the standard ForeColor, carried as an OLE_COLOR in a uint like the other
        /// colour members.
        /// </summary>
        [DispId(-513), ComAliasName("stdole.OLE_COLOR")] public virtual extern uint ForeColor { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        /// <summary>
        /// DispId -514 is the standard Enabled property.
        /// </summary>
        [DispId(-514)] public virtual extern bool Enabled { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        /// <summary>
        /// Only a getter is declared for the standard hWnd property at DispId -515, so managed code
        /// can read the window handle as an int but cannot assign it.
        /// </summary>
        [DispId(-515)] public virtual extern int hWnd { [MethodImpl(MethodImplOptions.InternalCall)] get; }
        /// <summary>
        /// DispId -516 is the standard TabStop property.
        /// </summary>
        [DispId(-516)] public virtual extern bool TabStop { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        /// <summary>
        /// DispId -518 is the standard Caption property, read and written as a string.
        /// </summary>
        [DispId(-518)] public virtual extern string Caption { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        /// <summary>
        /// DispId -521 is the standard MousePointer property, typed here by the MousePointer enum.
        /// </summary>
        [DispId(-521)] public virtual extern MousePointer MousePointer { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        /// <summary>
        /// The three border-effect properties use DispIds 1, 2 and 3 and all share the
        /// BorderEffects enum, so any value valid for one compiles for the others.
        /// </summary>
        [DispId(1)] public virtual extern BorderEffects ListBorderEffect { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(2)] public virtual extern BorderEffects CaptionBorderEffect { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(3)] public virtual extern BorderEffects HeadingsBorderEffect { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        /// <summary>
        /// ColDelimiter is a plain string property with both accessors.
        /// </summary>
        [DispId(4)] public virtual extern string ColDelimiter { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(7), ComAliasName("stdole.OLE_COLOR")] public virtual extern uint ThreedShadowColor { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(8), ComAliasName("stdole.OLE_COLOR")] public virtual extern uint ThreedDarkShadowColor { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(9), ComAliasName("stdole.OLE_COLOR")] public virtual extern uint ThreedHiliteColor { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(10), ComAliasName("stdole.OLE_COLOR")] public virtual extern uint ThreedFaceColor { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        /// <summary>
        /// Version declares a setter as well as a getter, so assigning it compiles; any effect of
        /// the assignment is decided by the control.
        /// </summary>
        [DispId(13)] public virtual extern string Version { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        /// <summary>
        /// ListCount is declared writable here, unlike NewIndex or ColumnIndex, so the control's
        /// type library exposes a put for it.
        /// </summary>
        [DispId(15)] public virtual extern int ListCount { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(19)] public virtual extern Alignment CaptionAlignment { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(20)] public virtual extern int ListIndex { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        /// <summary>
        /// ColumnIndex is a 16-bit short and read-only, matching the short Column parameter of
        /// CompareColumns.
        /// </summary>
        [DispId(21)] public virtual extern short ColumnIndex { [MethodImpl(MethodImplOptions.InternalCall)] get; }
        [DispId(22)] public virtual extern int TopIndex { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        /// <summary>
        /// Columns comes back as an untyped object from a VARIANT, and only a getter is declared; a
        /// caller must cast it to whatever the control returns.
        /// </summary>
        [DispId(23)] public virtual extern object Columns { [MethodImpl(MethodImplOptions.InternalCall)] get; }
        [DispId(26)] public virtual extern int InternalListCount { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        /// <summary>
        /// MultiSelect takes a MultiSelectModes value.
        /// </summary>
        [DispId(27)] public virtual extern MultiSelectModes MultiSelect { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(28), ComAliasName("stdole.OLE_COLOR")] public virtual extern uint HiliteColor { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(29), ComAliasName("stdole.OLE_COLOR")] public virtual extern uint HiliteTextColor { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(34)] public virtual extern bool Sorted { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(35)] public virtual extern string SortOrder { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        /// <summary>
        /// MouseOverHeading, MouseOverCaption and MouseOverList are read-only bools reported by the
        /// control.
        /// </summary>
        [DispId(36)] public virtual extern bool MouseOverHeading { [MethodImpl(MethodImplOptions.InternalCall)] get; }
        [DispId(37)] public virtual extern bool MouseOverCaption { [MethodImpl(MethodImplOptions.InternalCall)] get; }
        [DispId(38)] public virtual extern bool MouseOverList { [MethodImpl(MethodImplOptions.InternalCall)] get; }
        [DispId(40)] public virtual extern DividerEffects VertDividers { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(41)] public virtual extern DividerEffects HorzDividers { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(42), ComAliasName("stdole.OLE_COLOR")] public virtual extern uint VertDivForeColor { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(43), ComAliasName("stdole.OLE_COLOR")] public virtual extern uint HorzDivForeColor { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        /// <summary>
        /// CaptionPaintObject is typed object, so any COM-marshalable object compiles; the control
        /// decides what it accepts.
        /// </summary>
        [DispId(44)] public virtual extern object CaptionPaintObject { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(46)] public virtual extern bool ColRowOrder { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        /// <summary>
        /// NewIndex is read-only, so the control sets it and callers can only read it.
        /// </summary>
        [DispId(51)] public virtual extern int NewIndex { [MethodImpl(MethodImplOptions.InternalCall)] get; }
        [DispId(52)] public virtual extern ScrollbarEnables Scrollbars { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        /// <summary>
        /// LicenseKey is a string with both get and set.
        /// </summary>
        [DispId(53)] public virtual extern string LicenseKey { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }
        /// <summary>
        /// Each add_/remove_ pair attaches or detaches one delegate for an event on the source
        /// interface named in ComSourceInterfaces; the delegate type fixes the handler's
        /// parameters.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] public virtual extern void add_Click(_EMListCtl_ClickEventHandler handler);
        [MethodImpl(MethodImplOptions.InternalCall)] public virtual extern void remove_Click(_EMListCtl_ClickEventHandler handler);
        /// <summary>
        /// Detaching takes the matching remove_ call with the handler that was added.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] public virtual extern void add_MouseMove(_EMListCtl_MouseMoveEventHandler handler);
        [MethodImpl(MethodImplOptions.InternalCall)] public virtual extern void remove_MouseMove(_EMListCtl_MouseMoveEventHandler handler);
        /// <summary>
        /// MouseDown uses its own _EMListCtl_MouseDownEventHandler delegate type.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] public virtual extern void add_MouseDown(_EMListCtl_MouseDownEventHandler handler);
        [MethodImpl(MethodImplOptions.InternalCall)] public virtual extern void remove_MouseDown(_EMListCtl_MouseDownEventHandler handler);
        [MethodImpl(MethodImplOptions.InternalCall)] public virtual extern void add_MouseUp(_EMListCtl_MouseUpEventHandler handler);
        [MethodImpl(MethodImplOptions.InternalCall)] public virtual extern void remove_MouseUp(_EMListCtl_MouseUpEventHandler handler);
        /// <summary>
        /// DblClick is declared separately from Click, with its own add_/remove_ pair.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] public virtual extern void add_DblClick(_EMListCtl_DblClickEventHandler handler);
        [MethodImpl(MethodImplOptions.InternalCall)] public virtual extern void remove_DblClick(_EMListCtl_DblClickEventHandler handler);
        /// <summary>
        /// KeyDown, KeyUp and KeyPress each have their own add_/remove_ pair and their own delegate
        /// type.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] public virtual extern void add_KeyDown(_EMListCtl_KeyDownEventHandler handler);
        [MethodImpl(MethodImplOptions.InternalCall)] public virtual extern void remove_KeyDown(_EMListCtl_KeyDownEventHandler handler);
        [MethodImpl(MethodImplOptions.InternalCall)] public virtual extern void add_KeyUp(_EMListCtl_KeyUpEventHandler handler);
        [MethodImpl(MethodImplOptions.InternalCall)] public virtual extern void remove_KeyUp(_EMListCtl_KeyUpEventHandler handler);
        [MethodImpl(MethodImplOptions.InternalCall)] public virtual extern void add_KeyPress(_EMListCtl_KeyPressEventHandler handler);
        [MethodImpl(MethodImplOptions.InternalCall)] public virtual extern void remove_KeyPress(_EMListCtl_KeyPressEventHandler handler);
        /// <summary>
        /// RClick is the last add_/remove_ pair and uses its own _EMListCtl_RClickEventHandler.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] public virtual extern void add_RClick(_EMListCtl_RClickEventHandler handler);
        [MethodImpl(MethodImplOptions.InternalCall)] public virtual extern void remove_RClick(_EMListCtl_RClickEventHandler handler);

    }
    /// <summary>
    /// The type flags mark this interface dual, dispatchable and non-extensible, so it can be
    /// called through its vtable as well as by dispatch. The member order here must
    /// follow the type library's vtable order.
    /// </summary>
    [ComImport, Guid("9FE255DE-F32E-11D0-9E15-444553540000"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface IMListCtl
    {
        /// <summary>
        /// Declared in the same order as MListClass; for a vtable interface, reordering these
        /// members would send calls to the wrong slots.
        /// </summary>
        [DispId(-512), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        void let_Font([In, MarshalAs(UnmanagedType.Interface)][ComAliasName("stdole.IFontDisp")] IFontDisp ppFont);
        /// <summary>
        /// Because the interface is ComImport and Index is Optional, C# lets a caller omit this ref
        /// argument, and the compiler supplies Type.Missing in its place.
        /// </summary>
        [DispId(14), MethodImpl(MethodImplOptions.InternalCall)]
        void AddItem([MarshalAs(UnmanagedType.BStr)] string Item, [Optional, MarshalAs(UnmanagedType.Struct)] ref object Index);
        /// <summary>
        /// Every member below repeats the DispId and marshalling of its MListClass counterpart; if
        /// one side changes alone, vtable and dispatch callers reach different members.
        /// </summary>
        [DispId(16), MethodImpl(MethodImplOptions.InternalCall)]
        void RemoveItem(int Index);
        [DispId(17), MethodImpl(MethodImplOptions.InternalCall)]
        void ReplaceItem([MarshalAs(UnmanagedType.BStr)] string NewItem, int Index);
        /// <summary>
        /// The FHidden flag is repeated here so that the interface and the class present the member
        /// the same way.
        /// </summary>
        [DispId(0x18), TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall)]
        void MakeDirty();
        [DispId(0x19), MethodImpl(MethodImplOptions.InternalCall)]
        void Clear();
        /// <summary>
        /// Colour accessors appear as get_/set_ pairs rather than C# properties because they take
        /// an Index argument, which a C# property cannot declare.
        /// </summary>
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
        /// <summary>
        /// Returns the per-item VARIANT as an object, so the caller must check its runtime type
        /// before casting.
        /// </summary>
        [DispId(0x27), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        [return: MarshalAs(UnmanagedType.Struct)]
        object get_ItemData(int Index);
        [DispId(0x27), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        void set_ItemData(int Index, [In, MarshalAs(UnmanagedType.Struct)] object pVal);
        /// <summary>
        /// About is the standard AboutBox member at DispId -552.
        /// </summary>
        [DispId(-552), MethodImpl(MethodImplOptions.InternalCall)]
        void About();
        /// <summary>
        /// Through the interface, Items must be a local variable because it is passed by ref; the
        /// trailing Index may be omitted like AddItem's.
        /// </summary>
        [DispId(0x2d), MethodImpl(MethodImplOptions.InternalCall)]
        void PutItems([In, MarshalAs(UnmanagedType.Struct)] ref object Items, [Optional, In, MarshalAs(UnmanagedType.Struct)] ref object Index);
        [DispId(0x2f), MethodImpl(MethodImplOptions.InternalCall)]
        void Refresh();
        /// <summary>
        /// get_Selected and set_Selected form one indexed property under DispId 0x30.
        /// </summary>
        [DispId(0x30), SpecialName, MethodImpl(MethodImplOptions.InternalCall)]
        bool get_Selected(int Index);
        [DispId(0x30), SpecialName, MethodImpl(MethodImplOptions.InternalCall)]
        void set_Selected(int Index, [In] bool pVal);
        /// <summary>
        /// The List accessors sit after Selected here; reordering them would shift every later
        /// vtable slot.
        /// </summary>
        [DispId(18), SpecialName, MethodImpl(MethodImplOptions.InternalCall)]
        string get_List(int Index);
        [DispId(18), SpecialName, MethodImpl(MethodImplOptions.InternalCall)]
        void set_List(int Index, [In, MarshalAs(UnmanagedType.BStr)] string pVal);
        /// <summary>
        /// Plain properties start here; each C# accessor maps to one property get or put at the
        /// given DispId.
        /// </summary>
        [DispId(-501), ComAliasName("stdole.OLE_COLOR")] uint BackColor { get; set; }
        [DispId(-512), ComAliasName("stdole.IFontDisp")] IFontDisp Font { get; set; }
        [DispId(-513), ComAliasName("stdole.OLE_COLOR")] uint ForeColor { get; set; }
        [DispId(-514)] bool Enabled { get; set; }
        /// <summary>
        /// hWnd has only a getter on the interface as well, matching the class.
        /// </summary>
        [DispId(-515)] int hWnd { get; }
        [DispId(-516)] bool TabStop { get; set; }
        [DispId(-518)] string Caption { get; set; }
        [DispId(-521)] MousePointer MousePointer { get; set; }
        [DispId(1)] BorderEffects ListBorderEffect { get; set; }
        [DispId(2)] BorderEffects CaptionBorderEffect { get; set; }
        [DispId(3)] BorderEffects HeadingsBorderEffect { get; set; }
        [DispId(4)] string ColDelimiter { get; set; }
        [DispId(7), ComAliasName("stdole.OLE_COLOR")] uint ThreedShadowColor { get; set; }
        [DispId(8), ComAliasName("stdole.OLE_COLOR")] uint ThreedDarkShadowColor { get; set; }
        [DispId(9), ComAliasName("stdole.OLE_COLOR")] uint ThreedHiliteColor { get; set; }
        [DispId(10), ComAliasName("stdole.OLE_COLOR")] uint ThreedFaceColor { get; set; }
        [DispId(13)] string Version { get; set; }
        /// <summary>
        /// ListCount is declared with a setter, as in the class.
        /// </summary>
        [DispId(15)] int ListCount { get; set; }
        [DispId(19)] Alignment CaptionAlignment { get; set; }
        [DispId(20)] int ListIndex { get; set; }
        /// <summary>
        /// ColumnIndex is declared as a read-only short here too.
        /// </summary>
        [DispId(21)] short ColumnIndex { get; }
        [DispId(22)] int TopIndex { get; set; }
        /// <summary>
        /// Columns returns object, so its contents depend on what the control places in the
        /// VARIANT.
        /// </summary>
        [DispId(23)] object Columns { get; }
        [DispId(26)] int InternalListCount { get; set; }
        [DispId(27)] MultiSelectModes MultiSelect { get; set; }
        [DispId(28), ComAliasName("stdole.OLE_COLOR")] uint HiliteColor { get; set; }
        [DispId(29), ComAliasName("stdole.OLE_COLOR")] uint HiliteTextColor { get; set; }
        [DispId(34)] bool Sorted { get; set; }
        [DispId(35)] string SortOrder { get; set; }
        /// <summary>
        /// MouseOverHeading, MouseOverCaption and MouseOverList are getter-only here as well.
        /// </summary>
        [DispId(36)] bool MouseOverHeading { get; }
        [DispId(37)] bool MouseOverCaption { get; }
        [DispId(38)] bool MouseOverList { get; }
        [DispId(40)] DividerEffects VertDividers { get; set; }
        [DispId(41)] DividerEffects HorzDividers { get; set; }
        [DispId(42), ComAliasName("stdole.OLE_COLOR")] uint VertDivForeColor { get; set; }
        [DispId(43), ComAliasName("stdole.OLE_COLOR")] uint HorzDivForeColor { get; set; }
        [DispId(44)] object CaptionPaintObject { get; set; }
        [DispId(46)] bool ColRowOrder { get; set; }
        /// <summary>
        /// NewIndex keeps only a getter, matching the class.
        /// </summary>
        [DispId(51)] int NewIndex { get; }
        [DispId(52)] ScrollbarEnables Scrollbars { get; set; }
        /// <summary>
        /// LicenseKey is the last slot, so a member added after it does not shift the earlier ones.
        /// </summary>
        [DispId(53)] string LicenseKey { get; set; }
    }
    /// <summary>
    /// Callback interface for owner-drawn columns. Each member returns a bool to the control, so
    /// callers painting rows themselves answer through these values.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable), Guid("962CA683-1863-11D1-8961-0020AFD69FB5")]
    public interface MListPaint
    {
        /// <summary>
        /// The control supplies the surface, the row, the column and whether that row is selected,
        /// and the implementer draws one cell into MPicture.
        /// </summary>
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
    [ComImport, ClassInterface(ClassInterfaceType.None), Guid("962CA684-1863-11D1-8961-0020AFD69FB5"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class IMListPaintClass : MListPaint, IMListPaint
    {
        /// <summary>
        /// Keeps DispId 1 and the same parameters as MListPaint.PaintColumn, so a dispatch call and
        /// an interface call reach the same member.
        /// </summary>
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool PaintColumn([In, MarshalAs(UnmanagedType.Interface)] MPicture MPicture, [In] int Item, [In] int Column, [In] bool Selected);

        /// <summary>
        /// The ref short is marshalled in both directions, so a height written into ItemHeight is
        /// what the control reads after the call returns.
        /// </summary>
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool ItemHeight([In] int Item, [In, Out] ref short ItemHeight);
    }

    /// <summary>
    /// Callback interface for drawing the caption area; CaptionHeight, like ItemHeight, takes the
    /// height by ref so the callee can change it.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable), Guid("50D513C3-3DEA-11D1-8974-0020AFD69FB5")]
    public interface MCaptionPaint
    {
        /// <summary>
        /// PaintCaption receives only the surface, with no row or column, because the caption is a
        /// single area.
        /// </summary>
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
        bool PaintCaption([MarshalAs(UnmanagedType.Interface)] Quadetro.MPicture MPicture);
        /// <summary>
        /// Height is a 16-bit short, so values are limited to -32768 through 32767; ref marshals it
        /// in both directions without explicit In and Out attributes.
        /// </summary>
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
        bool CaptionHeight(ref short Height);
    }
    /// <summary>
    /// Drawing surface handed to the paint callbacks. Coordinates are floats and colours are
    /// OLE_COLOR as uint.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable), Guid("962CA685-1863-11D1-8961-0020AFD69FB5")]
    public interface IMPicture
    {
        /// <summary>
        /// Hidden in the type library through FHidden, yet still callable through the interface.
        /// </summary>
        [DispId(3), TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall)]
        void Circle([In] int Step, [In] float X, [In] float Y, [In] float Radius, [In, ComAliasName("stdole.OLE_COLOR")] uint Color, [In] float Start, [In] float End, [In] float Aspect);
        /// <summary>
        /// Cls takes no arguments and clears the surface.
        /// </summary>
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
        void Cls();
        /// <summary>
        /// Line draws from (X1, Y1) to (X2, Y2) in one OLE_COLOR; Flags is an int whose values are
        /// interpreted by the surface.
        /// </summary>
        [DispId(13), MethodImpl(MethodImplOptions.InternalCall)]
        void Line([In] int Flags, [In] float X1, [In] float Y1, [In] float X2, [In] float Y2, [In, ComAliasName("stdole.OLE_COLOR")] uint Color);
        /// <summary>
        /// Every argument after Y1 is an optional VARIANT by ref; a missing one lets the surface
        /// apply its own default for that size, offset or opcode.
        /// </summary>
        [DispId(14), MethodImpl(MethodImplOptions.InternalCall)]
        void PaintPicture([In, MarshalAs(UnmanagedType.Interface)][ComAliasName("stdole.IPictureDisp")] IPictureDisp Picture, [In] float X1, [In] float Y1, [In, MarshalAs(UnmanagedType.Struct), Optional] ref object Width1, [In, MarshalAs(UnmanagedType.Struct), Optional] ref object Height1, [In, MarshalAs(UnmanagedType.Struct), Optional] ref object X2, [In, MarshalAs(UnmanagedType.Struct), Optional] ref object Y2, [In, MarshalAs(UnmanagedType.Struct), Optional] ref object Width2, [In, MarshalAs(UnmanagedType.Struct), Optional] ref object Height2, [In, MarshalAs(UnmanagedType.Struct), Optional] ref object Opcode);
        /// <summary>
        /// Point reads the colour at one coordinate and returns it as an OLE_COLOR in a uint, the
        /// same encoding the drawing calls take.
        /// </summary>
        [DispId(15), MethodImpl(MethodImplOptions.InternalCall)]
        [return: ComAliasName("stdole.OLE_COLOR")]
        uint Point([In] float X, [In] float Y);
        /// <summary>
        /// PSet takes the same Step int as Circle, followed by one point and a colour.
        /// </summary>
        [DispId(0x10), MethodImpl(MethodImplOptions.InternalCall)]
        void PSet([In] int Step, [In] float X, [In] float Y, [In, ComAliasName("stdole.OLE_COLOR")] uint Color);
        /// <summary>
        /// TextHeight and TextWidth measure a string on this surface before it is drawn, so callers
        /// can fit text to a cell.
        /// </summary>
        [DispId(0x11), MethodImpl(MethodImplOptions.InternalCall)]
        float TextHeight([In, MarshalAs(UnmanagedType.BStr)] string String);
        /// <summary>
        /// If the measurements and the coordinates share the surface's units, centring between X1 =
        /// 0 and X2 = 100 a string 40 wide means drawing from 30, since (100 - 0 - 40) / 2 = 30.
        /// </summary>
        [DispId(0x12), MethodImpl(MethodImplOptions.InternalCall)]
        float TextWidth([In, MarshalAs(UnmanagedType.BStr)] string String);
        /// <summary>
        /// DrawText places text inside the rectangle from (X1, Y1) to (X2, Y2), and the
        /// TextOutFlags value is passed through to the surface.
        /// </summary>
        [DispId(0x17), MethodImpl(MethodImplOptions.InternalCall)]
        void DrawText([In, MarshalAs(UnmanagedType.BStr)] string text, [In] float X1, [In] float Y1, [In] float X2, [In] float Y2, [In] Quadetro.TextOutFlags Flags);
    }
    /// <summary>
    /// Wrapper for a caller-supplied column comparer. CompareColumns returns a short that the list
    /// uses to order two cell strings of the given column.
    /// </summary>
    [ComImport, Guid("24FCC9E4-3F67-11D1-8974-0020AFD69FB5"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class IMSortClass : MSort, IMSort
    {
        /// <summary>
        /// Receives two cell strings and a 16-bit column index, and returns a short; the parameter
        /// Strl2 is named as it stands, and callers pass arguments by position.
        /// </summary>
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern short CompareColumns([MarshalAs(UnmanagedType.BStr)] string Str1, [MarshalAs(UnmanagedType.BStr)] string Strl2, short Column);
    }
  
}
