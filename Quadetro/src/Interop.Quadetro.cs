/*
 * COM interop layer for an ActiveX list control: a sink class receives the control's outgoing
 * events and forwards each one to a .NET delegate, and an event provider connects those sinks
 * through the control's connection point. Adding a handler looks up the connection point on first
 * use, creates one sink per handler, advises it and stores it together with its cookie. Removing a
 * handler finds the sink by delegate equality and unadvises it. When the last sink goes, the
 * connection point is dropped so the next add starts over. Both sides share the sink list and
 * connection point under a monitor on the provider. Enums and COM class and interface declarations
 * for a columns collection and a caption painter follow.
 */
namespace Quadetro {
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    

    /// <summary>
    /// ClassInterfaceType.None stops the runtime from generating a class interface, so COM reaches
    /// this object only through _EMListCtl, the interface whose GUID Init passes to
    /// FindConnectionPoint. FHidden keeps the type out of type-library browsers.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class _EMListCtl_SinkHelper : _EMListCtl {

        /// <summary>
        /// The provider's add methods set exactly one of these delegates on each new helper and
        /// leave the others null. A helper therefore forwards only the one event it was created for
        /// and ignores all the rest.
        /// </summary>
        public _EMListCtl_ClickEventHandler m_ClickDelegate;
        public _EMListCtl_MouseMoveEventHandler m_MouseMoveDelegate;
        public _EMListCtl_MouseDownEventHandler m_MouseDownDelegate;
        public _EMListCtl_MouseUpEventHandler m_MouseUpDelegate;
        public _EMListCtl_DblClickEventHandler m_DblClickDelegate;
        public _EMListCtl_KeyDownEventHandler m_KeyDownDelegate;
        public _EMListCtl_KeyUpEventHandler m_KeyUpDelegate;
        public _EMListCtl_KeyPressEventHandler m_KeyPressDelegate;
        public _EMListCtl_RClickEventHandler m_RClickDelegate;
        /// <summary>
        /// Cookie written by IConnectionPoint.Advise and later handed to Unadvise to disconnect
        /// this helper. It stays 0 until Advise succeeds.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// Called by the control through the event interface. The null check is needed because
        /// every helper receives every event, yet only one delegate per helper is set, so calls for
        /// other events do nothing here.
        /// </summary>
        public void Click() {
            if (m_ClickDelegate != null) {
                m_ClickDelegate();
            }
        }

        /// <summary>
        /// Button, shift and coordinates are passed to the delegate unchanged. No unit or
        /// coordinate conversion happens at this layer.
        /// </summary>
        public void MouseMove(Int16 button, Int16 shift, Int32 x, Int32 y) {
            if (m_MouseMoveDelegate != null) {
                m_MouseMoveDelegate(button, shift, x, y);
            }
        }

        /// <summary>
        /// Same forwarding as MouseMove, with the same unconverted arguments.
        /// </summary>
        public void MouseDown(Int16 button, Int16 shift, Int32 x, Int32 y) {
            if (m_MouseDownDelegate != null) {
                m_MouseDownDelegate(button, shift, x, y);
            }
        }

        /// <summary>
        /// Same forwarding as MouseMove for the button-release notification.
        /// </summary>
        public void MouseUp(Int16 button, Int16 shift, Int32 x, Int32 y) {
            if (m_MouseUpDelegate != null) {
                m_MouseUpDelegate(button, shift, x, y);
            }
        }

        /// <summary>
        /// Forwards with no arguments. Helpers registered for other events ignore it.
        /// </summary>
        public void DblClick() {
            if (m_DblClickDelegate != null) {
                m_DblClickDelegate();
            }
        }

        /// <summary>
        /// The key code and shift state arrive as Int16 values and are passed on as-is.
        /// </summary>
        public void KeyDown(Int16 keyCode, Int16 shift) {
            if (m_KeyDownDelegate != null) {
                m_KeyDownDelegate(keyCode, shift);
            }
        }

        /// <summary>
        /// Same forwarding as KeyDown.
        /// </summary>
        public void KeyUp(Int16 keyCode, Int16 shift) {
            if (m_KeyUpDelegate != null) {
                m_KeyUpDelegate(keyCode, shift);
            }
        }

        /// <summary>
        /// keyAscii is passed as the Int16 the control sent. It is not converted to a char.
        /// </summary>
        public void KeyPress(Int16 keyAscii) {
            if (m_KeyPressDelegate != null) {
                m_KeyPressDelegate(keyAscii);
            }
        }

        /// <summary>
        /// Forwards with no arguments, like Click.
        /// </summary>
        public void RClick() {
            if (m_RClickDelegate != null) {
                m_RClickDelegate();
            }
        }

        /// <summary>
        /// Internal, so only code in this assembly, such as the provider's add methods, can create
        /// helpers. The explicit assignments give the same values the fields would default to.
        /// </summary>
        internal _EMListCtl_SinkHelper() {
            m_dwCookie          = 0;
            m_ClickDelegate     = null;
            m_MouseMoveDelegate = null;
            m_MouseDownDelegate = null;
            m_MouseUpDelegate   = null;
            m_DblClickDelegate  = null;
            m_KeyDownDelegate   = null;
            m_KeyUpDelegate     = null;
            m_KeyPressDelegate  = null;
            m_RClickDelegate    = null;
        }
    }

    internal sealed partial class _EMListCtl_EventProvider : _EMListCtl_Event, IDisposable {

        /// <summary>
        /// Set once by the constructor from the control object and used by Init to look up the
        /// connection point for the event interface.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer     m_ConnectionPointContainer;
        /// <summary>
        /// One entry per registered handler, shared by every event type. It is null before the
        /// first add and again after the last handler is removed. Remove methods treat null as
        /// having nothing to do.
        /// </summary>
        private System.Collections.ArrayList                                          m_aEventSinkHelpers;
        /// <summary>
        /// A null value marks the provider as disconnected. Each add method tests it to decide
        /// whether Init must run first.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint              m_ConnectionPoint;
        
        
        /// <summary>
        /// Runs only inside an add method's lock and only while m_ConnectionPoint is null. It
        /// creates a fresh, empty helper list. If FindConnectionPoint fails, neither field is
        /// assigned, so the next add tries again.
        /// </summary>
        private void Init()
        {
            Guid eventsGuid;
            System.Runtime.InteropServices.ComTypes.IConnectionPoint connectionPoint = null;
            // The interface ID of the control's outgoing event interface. It must match the
            // control's type library exactly, or FindConnectionPoint fails.
            eventsGuid = typeof(_EMListCtl).GUID;
            // Asks the control for the connection point that matches the GUID of the event
            // interface.
            m_ConnectionPointContainer.FindConnectionPoint( ref eventsGuid, out connectionPoint);
            m_ConnectionPoint = connectionPoint;
            // Created after the lookup, so a failed lookup leaves the list null as well.
            m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        /// <summary>
        /// Every add_ method follows this sequence: take the lock, connect on first use, create a
        /// new helper, advise it, set its single delegate and record it. Adding the same delegate
        /// twice makes two helpers and two advises, so the handler then runs twice for each event.
        /// </summary>
        public void add_Click(_EMListCtl_ClickEventHandler handler) {
            // Locking on the provider instance serializes adds and removes for all event types,
            // because they share the connection point and the helper list.
            System.Threading.Monitor.Enter(this);
            try {
                if (m_ConnectionPoint == null) {
                    this.Init();
                }
                // A new helper for each handler gives each handler its own cookie, so one handler
                // can be unadvised without touching the others.
                _EMListCtl_SinkHelper helper = new _EMListCtl_SinkHelper();

                // The cookie goes straight into the helper's field. If Advise throws, the helper
                // is never added to the list, and the finally block still releases the lock.
                m_ConnectionPoint.Advise(helper, out helper.m_dwCookie);
                // The delegate is assigned after Advise. The helper's null check makes any event
                // delivered in between a no-op.
                helper.m_ClickDelegate = handler;
                // Recording the helper is what allows remove_Click to find its cookie later.
                m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Every remove_ method follows this sequence. It matches with Equals, so a delegate built
        /// from the same target and method as the registered one also matches. Only the first match
        /// is removed. If nothing matches, or the list is null, nothing changes.
        /// </summary>
        public void remove_Click(_EMListCtl_ClickEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if (m_aEventSinkHelpers != null) {
                    // The count is taken before RemoveAt. Indexing with the stale count is
                    // harmless because the loop breaks right after the one removal.
                    Int32 nCount = m_aEventSinkHelpers.Count;

                    for (Int32 i = 0; i < nCount; i++) {
                        _EMListCtl_SinkHelper helper = (_EMListCtl_SinkHelper)m_aEventSinkHelpers[i];
                        if ((helper.m_ClickDelegate != null) && (helper.m_ClickDelegate.Equals( handler))) {
                            // remove helper from array
                            m_aEventSinkHelpers.RemoveAt(i);
    
                            // unadvise the connection point
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            
                            // release the collection if the last helper was removed
                            if(nCount <= 1) {
                                // nCount is the size before removal, so nCount <= 1 means the list
                                // is now empty. With nCount 1, the only helper is gone and the
                                // connection is released. With nCount 3, two helpers of any event
                                // type remain and the connection stays.
                                ReleaseConnectionPoint();
                                // Clearing both fields puts the provider back in its starting
                                // state. The next add runs Init again, and removes become no-ops
                                // until then.
                                m_ConnectionPoint   = null;
                                m_aEventSinkHelpers = null;
                            }                                              
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Same sequence as add_Click. The helper's MouseMove delegate is the only one set.
        /// </summary>
        public void add_MouseMove(_EMListCtl_MouseMoveEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if (m_ConnectionPoint == null) {
                    this.Init();
                }
                _EMListCtl_SinkHelper helper = new _EMListCtl_SinkHelper();

                m_ConnectionPoint.Advise(helper, out helper.m_dwCookie);
                helper.m_MouseMoveDelegate = handler;
                m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Same sequence as remove_Click. It matches only helpers whose MouseMove delegate is set
        /// and equal to the one passed.
        /// </summary>
        public void remove_MouseMove(_EMListCtl_MouseMoveEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if (m_aEventSinkHelpers != null) {
                    Int32 nCount = m_aEventSinkHelpers.Count;

                    for (Int32 i = 0; i < nCount; i++) {
                        _EMListCtl_SinkHelper helper = (_EMListCtl_SinkHelper)m_aEventSinkHelpers[i];
                        if ((helper.m_MouseMoveDelegate != null) && (helper.m_MouseMoveDelegate.Equals( handler))) {
                            // remove helper from array
                            m_aEventSinkHelpers.RemoveAt(i);
    
                            // unadvise the connection point
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            
                            // release the collection if the last helper was removed
                            if(nCount <= 1) {
                                // The count taken before removal decides the release, as in
                                // remove_Click.
                                ReleaseConnectionPoint();
                                m_ConnectionPoint   = null;
                                m_aEventSinkHelpers = null;
                            }                                              
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Same sequence as add_Click, storing a MouseDown delegate.
        /// </summary>
        public void add_MouseDown(_EMListCtl_MouseDownEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if (m_ConnectionPoint == null) {
                    this.Init();
                }
                _EMListCtl_SinkHelper helper = new _EMListCtl_SinkHelper();

                m_ConnectionPoint.Advise(helper, out helper.m_dwCookie);
                helper.m_MouseDownDelegate = handler;
                m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Same sequence as remove_Click, matching on the MouseDown delegate.
        /// </summary>
        public void remove_MouseDown(_EMListCtl_MouseDownEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if (m_aEventSinkHelpers != null) {
                    Int32 nCount = m_aEventSinkHelpers.Count;

                    for (Int32 i = 0; i < nCount; i++) {
                        _EMListCtl_SinkHelper helper = (_EMListCtl_SinkHelper)m_aEventSinkHelpers[i];
                        if ((helper.m_MouseDownDelegate != null) && (helper.m_MouseDownDelegate.Equals( handler))) {
                            // remove helper from array
                            m_aEventSinkHelpers.RemoveAt(i);
    
                            // unadvise the connection point
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            
                            // release the collection if the last helper was removed
                            if(nCount <= 1) {
                                ReleaseConnectionPoint();
                                m_ConnectionPoint   = null;
                                m_aEventSinkHelpers = null;
                            }                                              
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Same sequence as add_Click, storing a MouseUp delegate.
        /// </summary>
        public void add_MouseUp(_EMListCtl_MouseUpEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if (m_ConnectionPoint == null) {
                    this.Init();
                }
                _EMListCtl_SinkHelper helper = new _EMListCtl_SinkHelper();

                m_ConnectionPoint.Advise(helper, out helper.m_dwCookie);
                helper.m_MouseUpDelegate = handler;
                m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Same sequence as remove_Click, matching on the MouseUp delegate.
        /// </summary>
        public void remove_MouseUp(_EMListCtl_MouseUpEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if (m_aEventSinkHelpers != null) {
                    Int32 nCount = m_aEventSinkHelpers.Count;

                    for (Int32 i = 0; i < nCount; i++) {
                        _EMListCtl_SinkHelper helper = (_EMListCtl_SinkHelper)m_aEventSinkHelpers[i];
                        if ((helper.m_MouseUpDelegate != null) && (helper.m_MouseUpDelegate.Equals( handler))) {
                            // remove helper from array
                            m_aEventSinkHelpers.RemoveAt(i);
    
                            // unadvise the connection point
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            
                            // release the collection if the last helper was removed
                            if(nCount <= 1) {
                                ReleaseConnectionPoint();
                                m_ConnectionPoint   = null;
                                m_aEventSinkHelpers = null;
                            }                                              
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Same sequence as add_Click, storing a DblClick delegate.
        /// </summary>
        public void add_DblClick(_EMListCtl_DblClickEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if (m_ConnectionPoint == null) {
                    this.Init();
                }
                _EMListCtl_SinkHelper helper = new _EMListCtl_SinkHelper();

                m_ConnectionPoint.Advise(helper, out helper.m_dwCookie);
                helper.m_DblClickDelegate = handler;
                m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Same sequence as remove_Click, matching on the DblClick delegate.
        /// </summary>
        public void remove_DblClick(_EMListCtl_DblClickEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if (m_aEventSinkHelpers != null) {
                    Int32 nCount = m_aEventSinkHelpers.Count;

                    for (Int32 i = 0; i < nCount; i++) {
                        _EMListCtl_SinkHelper helper = (_EMListCtl_SinkHelper)m_aEventSinkHelpers[i];
                        if ((helper.m_DblClickDelegate != null) && (helper.m_DblClickDelegate.Equals( handler))) {
                            // remove helper from array
                            m_aEventSinkHelpers.RemoveAt(i);
    
                            // unadvise the connection point
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            
                            // release the collection if the last helper was removed
                            if(nCount <= 1) {
                                ReleaseConnectionPoint();
                                m_ConnectionPoint   = null;
                                m_aEventSinkHelpers = null;
                            }                                              
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Same sequence as add_Click, storing a KeyDown delegate.
        /// </summary>
        public void add_KeyDown(_EMListCtl_KeyDownEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if (m_ConnectionPoint == null) {
                    this.Init();
                }
                _EMListCtl_SinkHelper helper = new _EMListCtl_SinkHelper();

                m_ConnectionPoint.Advise(helper, out helper.m_dwCookie);
                helper.m_KeyDownDelegate = handler;
                m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Same sequence as remove_Click, matching on the KeyDown delegate.
        /// </summary>
        public void remove_KeyDown(_EMListCtl_KeyDownEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if (m_aEventSinkHelpers != null) {
                    Int32 nCount = m_aEventSinkHelpers.Count;

                    for (Int32 i = 0; i < nCount; i++) {
                        _EMListCtl_SinkHelper helper = (_EMListCtl_SinkHelper)m_aEventSinkHelpers[i];
                        if ((helper.m_KeyDownDelegate != null) && (helper.m_KeyDownDelegate.Equals( handler))) {
                            // remove helper from array
                            m_aEventSinkHelpers.RemoveAt(i);
    
                            // unadvise the connection point
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            
                            // release the collection if the last helper was removed
                            if(nCount <= 1) {
                                ReleaseConnectionPoint();
                                m_ConnectionPoint   = null;
                                m_aEventSinkHelpers = null;
                            }                                              
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Same sequence as add_Click, storing a KeyUp delegate.
        /// </summary>
        public void add_KeyUp(_EMListCtl_KeyUpEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if (m_ConnectionPoint == null) {
                    this.Init();
                }
                _EMListCtl_SinkHelper helper = new _EMListCtl_SinkHelper();

                m_ConnectionPoint.Advise(helper, out helper.m_dwCookie);
                helper.m_KeyUpDelegate = handler;
                m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Same sequence as remove_Click, matching on the KeyUp delegate.
        /// </summary>
        public void remove_KeyUp(_EMListCtl_KeyUpEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if (m_aEventSinkHelpers != null) {
                    Int32 nCount = m_aEventSinkHelpers.Count;

                    for (Int32 i = 0; i < nCount; i++) {
                        _EMListCtl_SinkHelper helper = (_EMListCtl_SinkHelper)m_aEventSinkHelpers[i];
                        if ((helper.m_KeyUpDelegate != null) && (helper.m_KeyUpDelegate.Equals( handler))) {
                            // remove helper from array
                            m_aEventSinkHelpers.RemoveAt(i);
    
                            // unadvise the connection point
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            
                            // release the collection if the last helper was removed
                            if(nCount <= 1) {
                                ReleaseConnectionPoint();
                                m_ConnectionPoint   = null;
                                m_aEventSinkHelpers = null;
                            }                                              
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Same sequence as add_Click, storing a KeyPress delegate.
        /// </summary>
        public void add_KeyPress(_EMListCtl_KeyPressEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if (m_ConnectionPoint == null) {
                    this.Init();
                }
                _EMListCtl_SinkHelper helper = new _EMListCtl_SinkHelper();

                m_ConnectionPoint.Advise(helper, out helper.m_dwCookie);
                helper.m_KeyPressDelegate = handler;
                m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Same sequence as remove_Click, matching on the KeyPress delegate.
        /// </summary>
        public void remove_KeyPress(_EMListCtl_KeyPressEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if (m_aEventSinkHelpers != null) {
                    Int32 nCount = m_aEventSinkHelpers.Count;

                    for (Int32 i = 0; i < nCount; i++) {
                        _EMListCtl_SinkHelper helper = (_EMListCtl_SinkHelper)m_aEventSinkHelpers[i];
                        if ((helper.m_KeyPressDelegate != null) && (helper.m_KeyPressDelegate.Equals( handler))) {
                            // remove helper from array
                            m_aEventSinkHelpers.RemoveAt(i);
    
                            // unadvise the connection point
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            
                            // release the collection if the last helper was removed
                            if(nCount <= 1) {
                                ReleaseConnectionPoint();
                                m_ConnectionPoint   = null;
                                m_aEventSinkHelpers = null;
                            }                                              
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Same sequence as add_Click, storing an RClick delegate.
        /// </summary>
        public void add_RClick(_EMListCtl_RClickEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if (m_ConnectionPoint == null) {
                    this.Init();
                }
                _EMListCtl_SinkHelper helper = new _EMListCtl_SinkHelper();

                m_ConnectionPoint.Advise(helper, out helper.m_dwCookie);
                helper.m_RClickDelegate = handler;
                m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Same sequence as remove_Click, matching on the RClick delegate.
        /// </summary>
        public void remove_RClick(_EMListCtl_RClickEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if (m_aEventSinkHelpers != null) {
                    Int32 nCount = m_aEventSinkHelpers.Count;

                    for (Int32 i = 0; i < nCount; i++) {
                        _EMListCtl_SinkHelper helper = (_EMListCtl_SinkHelper)m_aEventSinkHelpers[i];
                        if ((helper.m_RClickDelegate != null) && (helper.m_RClickDelegate.Equals( handler))) {
                            // remove helper from array
                            m_aEventSinkHelpers.RemoveAt(i);
    
                            // unadvise the connection point
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            
                            // release the collection if the last helper was removed
                            if(nCount <= 1) {
                                ReleaseConnectionPoint();
                                m_ConnectionPoint   = null;
                                m_aEventSinkHelpers = null;
                            }                                              
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// The constructor only stores the container. For a COM object, the cast performs a
        /// QueryInterface and throws InvalidCastException if the object is not a connection point
        /// container. No connection is made until the first add.
        /// </summary>
        public _EMListCtl_EventProvider(Object container) {
            m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(container);
        }

        /// <summary>
        /// Finalization is suppressed after Finalize runs so the garbage collector does not run the
        /// same cleanup a second time.
        /// </summary>
        public void Dispose() {
            Finalize();
            GC.SuppressFinalize(this);
        }
    }

    /// <summary>
    /// These integer values are what reaches the control. Renumbering a member would change the
    /// value sent over COM.
    /// </summary>
    public enum Alignment {
        AlignLeft = 0,
        AlignRight = 1,
        AlignCenter = 2,
    }
    
    /// <summary>
    /// The numeric values are passed to the control unchanged, as with Alignment.
    /// </summary>
    public enum BorderEffects {
        BorderEffectNone = 0,
        BorderEffectSingle = 1,
        BorderEffectRaised = 2,
        BorderEffectPop = 3,
        BorderEffectDrop = 4,
        BorderEffectShadow = 5,
        BorderEffectInset = 6,
    }

    /// <summary>
    /// ComImport with a Guid declares a COM coclass, so creating it asks COM for that class ID.
    /// FCanCreate marks it as creatable. The extern InternalCall members have no managed body, and
    /// the runtime routes each call to the COM object.
    /// </summary>
    [ComImport()]
    [Guid("23BAA6DE-05A6-11D1-9E15-0020AFD6A9D5")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    public class ColumnsCollectionClass : IColumnsCollection, ColumnsCollection, System.Collections.IEnumerable {

        /// <summary>
        /// DispId 2 matches Add in IColumnsCollection. The return value is marshalled as an
        /// IDispatch pointer and reaches .NET as a plain object, so callers must cast it
        /// themselves.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(2)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        public virtual extern object Add([In]Int16 colindex);

        /// <summary>
        /// UnmanagedType.Struct sends the argument as a VARIANT, so the parameter accepts values of
        /// more than one type.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        public virtual extern void Remove([MarshalAs(UnmanagedType.Struct)]Object Item);

        /// <summary>
        /// DispId -4 is the standard new-enum member. The custom marshaler turns the returned
        /// IEnumVARIANT into an IEnumerator so that foreach works. FRestricted marks the member as
        /// restricted, which hides it from late-bound callers.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [TypeLibFunc(TypeLibFuncFlags.FRestricted)]
        [DispId(-4)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        public virtual extern System.Collections.IEnumerator GetEnumerator();
    }
    
    /// <summary>
    /// The numeric values are passed to the control unchanged, as with Alignment.
    /// </summary>
    public enum DividerEffects {
        DividerEffectNone = 0,
        DividerEffectSingle = 1,
        DividerEffectDash = 2,
        DividerEffectDot = 3,
        DividerEffectDashDot = 4,
        DividerEffectDashDotDot = 5,
    }
    
    /// <summary>
    /// The numeric values are passed to the control unchanged, as with Alignment.
    /// </summary>
    public enum DrawStyles {
        Solid = 0,
        Dash = 1,
        Dot = 2,
        DashDot = 3,
        DashDotDot = 4,
        Transparent = 5,
        InsideSolid = 6,
    }
    
    /// <summary>
    /// The numeric values are passed to the control unchanged, as with Alignment.
    /// </summary>
    public enum FillStyles {
        fsSolid = 0,
        fsTransparent = 1,
        fsHorizontalLine = 2,
        fsVerticalLine = 3,
        fsUpwardDiagonal = 4,
        fsDownwardDiagonal = 5,
        fsCross = 6,
        fsDiagonalCross = 7,
    }

    /// <summary>
    /// A dual interface can be called through a vtable or through IDispatch. FNonExtensible
    /// declares that it has no members beyond those listed. Its DispIds must stay the same as the
    /// ones on ColumnsCollectionClass.
    /// </summary>
    [Guid("23BAA6DF-05A6-11D1-9E15-0020AFD6A9D5")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [ComImport()]
    public interface IColumnsCollection : System.Collections.IEnumerable {

        /// <summary>
        /// Declared in the same form as Add on ColumnsCollectionClass. The returned object is an
        /// IDispatch pointer.
        /// </summary>
        [DispId(2)]
        [return: MarshalAs(UnmanagedType.IDispatch)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        object Add([In]Int16 colindex);

        /// <summary>
        /// The argument is sent as a VARIANT, as in the class declaration.
        /// </summary>
        [DispId(4)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Remove([MarshalAs(UnmanagedType.Struct)]Object Item);

        /// <summary>
        /// The new modifier hides IEnumerable.GetEnumerator, so calls through this interface reach
        /// the COM new-enum member, DispId -4. The custom marshaler then converts its result into
        /// an IEnumerator.
        /// </summary>
        [DispId(-4)]
        [TypeLibFunc(TypeLibFuncFlags.FRestricted)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        new System.Collections.IEnumerator GetEnumerator();
    }

    /// <summary>
    /// COM coclass declaration, like ColumnsCollectionClass. Its two extern members are dispatched
    /// by the runtime to the COM object.
    /// </summary>
    [ComImport()]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("50D513C4-3DEA-11D1-8974-0020AFD69FB5")]
    public class IMCaptionPaintClass : MCaptionPaint, IMCaptionPaint {

        /// <summary>
        /// The MPicture argument is marshalled as a COM interface pointer. The bool result is
        /// returned to the caller.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1)]
        public virtual extern bool PaintCaption([MarshalAs(UnmanagedType.Interface)]MPicture MPicture);

        /// <summary>
        /// Height is passed by reference. The callee can write a new value back, so the caller
        /// should read Height after the call instead of relying on the value it passed in.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(2)]
        public virtual extern bool CaptionHeight(ref Int16 Height);
    }
}
