/*
 * Declares the subscribe and unsubscribe methods for the list control's nine click, mouse and key
 * events, with one delegate type per event. The interface is hidden from type-library browsers and
 * is not exposed to COM itself. Its attribute binds it to _EMListCtl_EventProvider, whose Finalize
 * unadvises every sink still connected.
 */
using System.Runtime.InteropServices;

namespace Quadetro
{
    /// <summary>
    /// Managed view of the control's event source: each add_ and remove_ pair subscribes a handler
    /// to one event of _EMListCtl through _EMListCtl_EventProvider.
    /// </summary>
    [ComVisible(false), ComEventInterface(typeof(_EMListCtl), typeof(_EMListCtl_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    public interface _EMListCtl_Event
    {
        /// <summary>
        /// Each remove_ takes the same delegate type as its add_, so a handler added to one event
        /// can only be handed back to that event's remove_.
        /// </summary>
        void add_Click(_EMListCtl_ClickEventHandler handler);
        void remove_Click(_EMListCtl_ClickEventHandler handler);
        void add_MouseMove(_EMListCtl_MouseMoveEventHandler handler);
        void remove_MouseMove(_EMListCtl_MouseMoveEventHandler handler);
        void add_MouseDown(_EMListCtl_MouseDownEventHandler handler);
        void remove_MouseDown(_EMListCtl_MouseDownEventHandler handler);
        void add_MouseUp(_EMListCtl_MouseUpEventHandler handler);
        void remove_MouseUp(_EMListCtl_MouseUpEventHandler handler);
        void add_DblClick(_EMListCtl_DblClickEventHandler handler);
        void remove_DblClick(_EMListCtl_DblClickEventHandler handler);
        void add_KeyDown(_EMListCtl_KeyDownEventHandler handler);
        void remove_KeyDown(_EMListCtl_KeyDownEventHandler handler);
        void add_KeyUp(_EMListCtl_KeyUpEventHandler handler);
        void remove_KeyUp(_EMListCtl_KeyUpEventHandler handler);
        void add_KeyPress(_EMListCtl_KeyPressEventHandler handler);
        void remove_KeyPress(_EMListCtl_KeyPressEventHandler handler);
        void add_RClick(_EMListCtl_RClickEventHandler handler);
        void remove_RClick(_EMListCtl_RClickEventHandler handler);
    }
}
