/*
 * Declares .NET bindings for a COM type library: dual interfaces whose members are called through
 * COM by fixed DispIds, and, for three control event interfaces, a sink helper class paired with
 * an event provider class. An event provider wraps the COM object's connection point container.
 * The first handler added looks up the connection point, and each added handler gets its own sink
 * helper, which is advised separately and kept in a list together with its cookie. When the COM
 * source raises an event, it calls the matching method on each advised sink, and the sink forwards
 * the call to its stored delegate if one is set. Removing a handler unadvises the first sink whose
 * delegate equals it, and removing the last sink releases the connection point, so the next add
 * starts over; all adds and removes lock on the provider instance.
 */
namespace ACPDFCREXTLib
{
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    using System.Collections;
    
    
    /// <summary>
    /// The flags FDispatchable and FDual let calls go through
    /// the vtable or through IDispatch with the DispIds below.
    /// </summary>
    [ComImport()]
    [GuidAttribute("D4F2ADD6-A7A6-4EF6-A19C-E18C51C78B07")]
    [TypeLibTypeAttribute(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FDual)]
    public interface IacCategory : IEnumerable {
        
        /// <summary>
        /// Add sends the name as a BSTR and returns a VARIANT, which arrives as a boxed object
        /// whose runtime type is chosen by the COM side, so callers have to cast or inspect it.
        /// </summary>
        [DispIdAttribute(4)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object Add([In()] [MarshalAs(UnmanagedType.BStr)] string strFormatString);
        
        /// <summary>
        /// Remove takes an int ID, as get_Formats does, not the string that Add was given.
        /// </summary>
        [DispIdAttribute(5)]
        void Remove([In] int lFormatID);
        
        /// <summary>
        /// DispId -4 is the standard DISPID_NEWENUM slot. The custom marshaler wraps the returned
        /// IEnumVARIANT as a .NET IEnumerator, which lets foreach walk the collection, and the new
        /// modifier hides the inherited IEnumerable.GetEnumerator with this COM-backed one.
        /// </summary>
        [DispIdAttribute(-4)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        new System.Collections.IEnumerator GetEnumerator();
        
        /// <summary>
        /// get_Formats is written as a plain method that takes the ID, and it returns a VARIANT as
        /// an object, like Add does.
        /// </summary>
        [DispIdAttribute(7)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object get_Formats([In()] int lFormatID);
    }
    
    /// <summary>
    /// Receives thumbnail control events from the COM source and forwards each one to a single
    /// delegate field; ClassInterfaceType.None makes COM see only the implemented event interface,
    /// and FHidden hides the class from type library browsers.
    /// </summary>
    [ClassInterfaceAttribute(ClassInterfaceType.None)]
    [TypeLibTypeAttribute(TypeLibTypeFlags.FHidden)]
    public sealed class _IacThumbnailCtrlEvents_SinkHelper : _IacThumbnailCtrlEvents {
        
        /// <summary>
        /// Set only by the provider's add_ThumbActivated. A sink created for either of the other
        /// two events leaves it null, so that sink ignores ThumbActivated calls.
        /// </summary>
        public _IacThumbnailCtrlEvents_ThumbActivatedEventHandler m_ThumbActivatedDelegate;
        
        /// <summary>
        /// Set only by add_DeleteSelectedPages, and remove_DeleteSelectedPages compares against it.
        /// </summary>
        public _IacThumbnailCtrlEvents_DeleteSelectedPagesEventHandler m_DeleteSelectedPagesDelegate;
        
        /// <summary>
        /// Set only by add_ThumbSelected, and remove_ThumbSelected compares against it.
        /// </summary>
        public _IacThumbnailCtrlEvents_ThumbSelectedEventHandler m_ThumbSelectedDelegate;
        
        /// <summary>
        /// Cookie returned by Advise for this sink; the provider passes it back to Unadvise to
        /// disconnect this sink and no other. It stays 0 until Advise succeeds.
        /// </summary>
        public int m_dwCookie;
        
        /// <summary>
        /// Called by the COM source. Because b is passed by reference, a value a handler writes
        /// into b flows back to the caller, and the null check makes a sink without this handler do
        /// nothing.
        /// </summary>
        public void ThumbActivated(int a, ref int b) {
            if ((this.m_ThumbActivatedDelegate != null)) {
                this.m_ThumbActivatedDelegate(a, ref b);
            }
        }
        
        /// <summary>
        /// a is passed by reference, so a handler can change the value the COM caller sees after
        /// the call returns.
        /// </summary>
        public void DeleteSelectedPages(ref int a) {
            if ((this.m_DeleteSelectedPagesDelegate != null)) {
                this.m_DeleteSelectedPagesDelegate(ref a);
            }
        }
        
        /// <summary>
        /// Forwards the single int from the source unchanged, and does nothing when no handler is
        /// stored.
        /// </summary>
        public void ThumbSelected(int a) {
            if ((this.m_ThumbSelectedDelegate != null)) {
                this.m_ThumbSelectedDelegate(a);
            }
        }
        
        /// <summary>
        /// Internal, so only code in this assembly, such as the provider, creates sinks. Every
        /// field starts at 0 or null, which the null checks in the event methods rely on.
        /// </summary>
        internal _IacThumbnailCtrlEvents_SinkHelper() {
                    this.m_dwCookie = 0;
                    this.m_ThumbActivatedDelegate = null;
                    this.m_DeleteSelectedPagesDelegate = null;
                    this.m_ThumbSelectedDelegate = null;
        }
    }
    
    internal sealed partial class _IacThumbnailCtrlEvents_EventProvider : _IacThumbnailCtrlEvents_Event, System.IDisposable {
        
        /// <summary>
        /// Cast from the object given to the constructor, and kept so that Init can find the
        /// connection point lazily and find it again after the last handler is removed.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        
        /// <summary>
        /// Holds one sink per added handler, in add order. It is null before the first add and
        /// after the last removal, and the remove methods test for that.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        
        /// <summary>
        /// Null means there is no connection; each add method tests it to decide whether Init must
        /// run.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        
        /// <summary>
        /// Asks the container for the connection point of the event interface given by the GUID
        /// bytes below, and starts an empty sink list. Replacing the list here loses nothing,
        /// because the list is only nulled together with m_ConnectionPoint.
        /// </summary>
        private void Init() {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint pConnectionPoint = null;
            System.Guid tmpGuid = new System.Guid(new byte[] {
                        180,
                        46,
                        33,
                        16,
                        60,
                        218,
                        192,
                        74,
                        174,
                        202,
                        235,
                        228,
                        71,
                        213,
                        4,
                        66});
            // The point returned here is the one used by every later Advise and Unadvise until
            // teardown.
            this.m_ConnectionPointContainer.FindConnectionPoint(ref tmpGuid, out pConnectionPoint);
            this.m_ConnectionPoint = pConnectionPoint;
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
        
        /// <summary>
        /// Under the lock, makes sure a connection point exists, then creates a dedicated sink and
        /// advises it. Only after Advise returns does it record the cookie, the delegate and the
        /// list entry, so if Advise throws, the sink is never listed and finally still releases the
        /// lock. For example, two adds produce two sinks and two cookies, and the source then calls
        /// back twice per event, once into each handler.
        /// </summary>
        public void add_ThumbActivated(_IacThumbnailCtrlEvents_ThumbActivatedEventHandler value) {
            // Locks on the provider object itself, so every add and remove on one provider runs
            // one at a time.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _IacThumbnailCtrlEvents_SinkHelper eventSinkHelper = new _IacThumbnailCtrlEvents_SinkHelper();
                int cookie = 0;
                // The sink is registered before its delegate is set. An event that arrives in that
                // gap finds a null delegate and is skipped by the sink's null check.
                this.m_ConnectionPoint.Advise(eventSinkHelper, out cookie);
                eventSinkHelper.m_dwCookie = cookie;
                // Combine with a null first argument returns value itself, so the field holds
                // exactly the handler passed in, and that is what the Equals test in
                // remove_ThumbActivated compares against.
                eventSinkHelper.m_ThumbActivatedDelegate = ((_IacThumbnailCtrlEvents_ThumbActivatedEventHandler)(System.Delegate.Combine(eventSinkHelper.m_ThumbActivatedDelegate, value)));
                this.m_aEventSinkHelpers.Add(eventSinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Scans the sinks in add order and detaches only the first one whose ThumbActivated
        /// delegate equals value; sinks made for other events have null here and are passed over.
        /// Nothing happens if no add has run yet, or if value matches no sink.
        /// </summary>
        public void remove_ThumbActivated(_IacThumbnailCtrlEvents_ThumbActivatedEventHandler value) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < count); index = (index + 1)) {
                        _IacThumbnailCtrlEvents_SinkHelper eventSinkHelper = ((_IacThumbnailCtrlEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((eventSinkHelper.m_ThumbActivatedDelegate != null) 
                                    && eventSinkHelper.m_ThumbActivatedDelegate.Equals(value))) {
                            // Removing inside the loop is sound only because every path after
                            // RemoveAt breaks out; going on would skip the next entry and index
                            // past the shortened list.
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                            // count is the size before removal and includes sinks for all three
                            // events. When it was above 1, other sinks remain and the point is
                            // kept: count 3 leaves 2 sinks and stays connected, while count 1
                            // leaves an empty list and falls through to teardown.
                            if ((count > 1)) {
                                break;
                            }
                            // Releases the wrapper around the connection point and nulls both
                            // fields, so the next add runs Init again and gets a fresh point and a
                            // fresh list.
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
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
        /// Same steps as add_ThumbActivated, but the new sink carries the handler in
        /// m_DeleteSelectedPagesDelegate, so that sink forwards only DeleteSelectedPages.
        /// </summary>
        public void add_DeleteSelectedPages(_IacThumbnailCtrlEvents_DeleteSelectedPagesEventHandler value) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _IacThumbnailCtrlEvents_SinkHelper eventSinkHelper = new _IacThumbnailCtrlEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(eventSinkHelper, out cookie);
                eventSinkHelper.m_dwCookie = cookie;
                eventSinkHelper.m_DeleteSelectedPagesDelegate = ((_IacThumbnailCtrlEvents_DeleteSelectedPagesEventHandler)(System.Delegate.Combine(eventSinkHelper.m_DeleteSelectedPagesDelegate, value)));
                this.m_aEventSinkHelpers.Add(eventSinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Detaches the first sink whose DeleteSelectedPages delegate equals value, and tears down
        /// the connection only when that sink was the last one of any event.
        /// </summary>
        public void remove_DeleteSelectedPages(_IacThumbnailCtrlEvents_DeleteSelectedPagesEventHandler value) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < count); index = (index + 1)) {
                        _IacThumbnailCtrlEvents_SinkHelper eventSinkHelper = ((_IacThumbnailCtrlEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((eventSinkHelper.m_DeleteSelectedPagesDelegate != null) 
                                    && eventSinkHelper.m_DeleteSelectedPagesDelegate.Equals(value))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                            if ((count > 1)) {
                                break;
                            }
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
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
        /// Same steps as the other adds; each call creates its own sink and Advise cookie for one
        /// ThumbSelected handler.
        /// </summary>
        public void add_ThumbSelected(_IacThumbnailCtrlEvents_ThumbSelectedEventHandler value) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _IacThumbnailCtrlEvents_SinkHelper eventSinkHelper = new _IacThumbnailCtrlEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(eventSinkHelper, out cookie);
                eventSinkHelper.m_dwCookie = cookie;
                eventSinkHelper.m_ThumbSelectedDelegate = ((_IacThumbnailCtrlEvents_ThumbSelectedEventHandler)(System.Delegate.Combine(eventSinkHelper.m_ThumbSelectedDelegate, value)));
                this.m_aEventSinkHelpers.Add(eventSinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Matches on m_ThumbSelectedDelegate only; if value is not found, or no handler was ever
        /// added, the call does nothing.
        /// </summary>
        public void remove_ThumbSelected(_IacThumbnailCtrlEvents_ThumbSelectedEventHandler value) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < count); index = (index + 1)) {
                        _IacThumbnailCtrlEvents_SinkHelper eventSinkHelper = ((_IacThumbnailCtrlEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((eventSinkHelper.m_ThumbSelectedDelegate != null) 
                                    && eventSinkHelper.m_ThumbSelectedDelegate.Equals(value))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                            if ((count > 1)) {
                                break;
                            }
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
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
        /// The cast throws InvalidCastException if container does not implement
        /// IConnectionPointContainer. No connection work happens here; it waits for the first add.
        /// </summary>
        public _IacThumbnailCtrlEvents_EventProvider(object container) {
            this.m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(container));
        }
        
        /// <summary>
        /// Invokes Finalize through reflection, which on a virtual method dispatches to this
        /// object's override, if there is one, and then SuppressFinalize stops the garbage
        /// collector from running it again.
        /// </summary>
        public void Dispose() {
            typeof(object).GetMethod("Finalize", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance).Invoke(this, null);
            System.GC.SuppressFinalize(this);
        }
    }
    
    /// <summary>
    /// Forwards property control events to delegates, with one sink per added handler. None of its
    /// three events carries arguments.
    /// </summary>
    [ClassInterfaceAttribute(ClassInterfaceType.None)]
    [TypeLibTypeAttribute(TypeLibTypeFlags.FHidden)]
    public sealed class _IacPropCtrlEvents_SinkHelper : _IacPropCtrlEvents {
        
        /// <summary>
        /// Set only by add_OpeningChildDialog, and left null in sinks made for the other two
        /// events.
        /// </summary>
        public _IacPropCtrlEvents_OpeningChildDialogEventHandler m_OpeningChildDialogDelegate;
        
        public _IacPropCtrlEvents_ClosingChildDialogEventHandler m_ClosingChildDialogDelegate;
        
        public _IacPropCtrlEvents_SelectedObjectChangedEventHandler m_SelectedObjectChangedDelegate;
        
        /// <summary>
        /// Cookie from Advise; remove methods pass it to Unadvise. It is 0 until Advise succeeds.
        /// </summary>
        public int m_dwCookie;
        
        /// <summary>
        /// Runs the handler if this sink was created for OpeningChildDialog, and otherwise returns
        /// at once.
        /// </summary>
        public void OpeningChildDialog() {
            if ((this.m_OpeningChildDialogDelegate != null)) {
                this.m_OpeningChildDialogDelegate();
            }
        }
        
        public void ClosingChildDialog() {
            if ((this.m_ClosingChildDialogDelegate != null)) {
                this.m_ClosingChildDialogDelegate();
            }
        }
        
        public void SelectedObjectChanged() {
            if ((this.m_SelectedObjectChangedDelegate != null)) {
                this.m_SelectedObjectChangedDelegate();
            }
        }
        
        /// <summary>
        /// Starts every field at 0 or null so that the null checks above skip sinks created for
        /// other events.
        /// </summary>
        internal _IacPropCtrlEvents_SinkHelper() {
                    this.m_dwCookie = 0;
                    this.m_OpeningChildDialogDelegate = null;
                    this.m_ClosingChildDialogDelegate = null;
                    this.m_SelectedObjectChangedDelegate = null;
        }
    }
    
    internal sealed partial class _IacPropCtrlEvents_EventProvider : _IacPropCtrlEvents_Event, System.IDisposable {
        
        /// <summary>
        /// Connection point container cast from the constructor argument and used by Init.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        
        /// <summary>
        /// Sinks in add order. It is null before the first add and after the last removal.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        
        /// <summary>
        /// Finds the connection point for the property control event interface given by the GUID
        /// bytes, and starts an empty sink list.
        /// </summary>
        private void Init() {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint pConnectionPoint = null;
            System.Guid tmpGuid = new System.Guid(new byte[] {
                        15,
                        143,
                        35,
                        118,
                        103,
                        13,
                        195,
                        76,
                        143,
                        161,
                        221,
                        11,
                        2,
                        133,
                        64,
                        145});
            this.m_ConnectionPointContainer.FindConnectionPoint(ref tmpGuid, out pConnectionPoint);
            this.m_ConnectionPoint = pConnectionPoint;
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
        
        /// <summary>
        /// Under the lock, connects lazily, then advises a new sink and records its cookie, its
        /// delegate and its list entry, in that order.
        /// </summary>
        public void add_OpeningChildDialog(_IacPropCtrlEvents_OpeningChildDialogEventHandler value) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _IacPropCtrlEvents_SinkHelper eventSinkHelper = new _IacPropCtrlEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(eventSinkHelper, out cookie);
                eventSinkHelper.m_dwCookie = cookie;
                eventSinkHelper.m_OpeningChildDialogDelegate = ((_IacPropCtrlEvents_OpeningChildDialogEventHandler)(System.Delegate.Combine(eventSinkHelper.m_OpeningChildDialogDelegate, value)));
                this.m_aEventSinkHelpers.Add(eventSinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Unadvises the first sink whose OpeningChildDialog delegate equals value. The connection
        /// point is released only when the list held a single sink before removal.
        /// </summary>
        public void remove_OpeningChildDialog(_IacPropCtrlEvents_OpeningChildDialogEventHandler value) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < count); index = (index + 1)) {
                        _IacPropCtrlEvents_SinkHelper eventSinkHelper = ((_IacPropCtrlEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((eventSinkHelper.m_OpeningChildDialogDelegate != null) 
                                    && eventSinkHelper.m_OpeningChildDialogDelegate.Equals(value))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                            // More than one sink before removal means handlers remain, possibly
                            // for other events, so the connection stays open.
                            if ((count > 1)) {
                                break;
                            }
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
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
        /// Same steps as add_OpeningChildDialog, storing the handler in
        /// m_ClosingChildDialogDelegate.
        /// </summary>
        public void add_ClosingChildDialog(_IacPropCtrlEvents_ClosingChildDialogEventHandler value) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _IacPropCtrlEvents_SinkHelper eventSinkHelper = new _IacPropCtrlEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(eventSinkHelper, out cookie);
                eventSinkHelper.m_dwCookie = cookie;
                eventSinkHelper.m_ClosingChildDialogDelegate = ((_IacPropCtrlEvents_ClosingChildDialogEventHandler)(System.Delegate.Combine(eventSinkHelper.m_ClosingChildDialogDelegate, value)));
                this.m_aEventSinkHelpers.Add(eventSinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Removes at most one sink per call, so a handler added twice needs two removals.
        /// </summary>
        public void remove_ClosingChildDialog(_IacPropCtrlEvents_ClosingChildDialogEventHandler value) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < count); index = (index + 1)) {
                        _IacPropCtrlEvents_SinkHelper eventSinkHelper = ((_IacPropCtrlEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((eventSinkHelper.m_ClosingChildDialogDelegate != null) 
                                    && eventSinkHelper.m_ClosingChildDialogDelegate.Equals(value))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                            if ((count > 1)) {
                                break;
                            }
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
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
        /// Each call advises its own sink, so the source calls every added SelectedObjectChanged
        /// handler separately.
        /// </summary>
        public void add_SelectedObjectChanged(_IacPropCtrlEvents_SelectedObjectChangedEventHandler value) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _IacPropCtrlEvents_SinkHelper eventSinkHelper = new _IacPropCtrlEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(eventSinkHelper, out cookie);
                eventSinkHelper.m_dwCookie = cookie;
                eventSinkHelper.m_SelectedObjectChangedDelegate = ((_IacPropCtrlEvents_SelectedObjectChangedEventHandler)(System.Delegate.Combine(eventSinkHelper.m_SelectedObjectChangedDelegate, value)));
                this.m_aEventSinkHelpers.Add(eventSinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Compares with Equals against the delegate stored at add time. A value that matches
        /// nothing leaves the list and the connection unchanged.
        /// </summary>
        public void remove_SelectedObjectChanged(_IacPropCtrlEvents_SelectedObjectChangedEventHandler value) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < count); index = (index + 1)) {
                        _IacPropCtrlEvents_SinkHelper eventSinkHelper = ((_IacPropCtrlEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((eventSinkHelper.m_SelectedObjectChangedDelegate != null) 
                                    && eventSinkHelper.m_SelectedObjectChangedDelegate.Equals(value))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                            if ((count > 1)) {
                                break;
                            }
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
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
        /// The cast fails with InvalidCastException for an object that is not a connection point
        /// container; the connection is made lazily on the first add.
        /// </summary>
        public _IacPropCtrlEvents_EventProvider(object container) {
            this.m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(container));
        }
        
        /// <summary>
        /// Same pattern as the thumbnail provider: Finalize is invoked by reflection, and then
        /// finalization is suppressed.
        /// </summary>
        public void Dispose() {
            typeof(object).GetMethod("Finalize", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance).Invoke(this, null);
            System.GC.SuppressFinalize(this);
        }
    }
    
    /// <summary>
    /// Dual interface whose DoModal takes its parent window as a VARIANT, so callers pass a boxed
    /// value rather than a typed handle.
    /// </summary>
    [ComImport()]
    [GuidAttribute("9F699AEA-2C30-41C8-BA54-DE89C0E7E3D9")]
    [TypeLibTypeAttribute(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FDual)]
    public interface IacDocSettingsDlg {
        
        [DispIdAttribute(1)]
        void DoModal([MarshalAs(UnmanagedType.Struct)] object hWndParent);
        
        /// <summary>
        /// The argument is marshaled as IDispatch, so it must be an object that COM can reach
        /// through IDispatch.
        /// </summary>
        [DispIdAttribute(2)]
        void Initialize([In()] [MarshalAs(UnmanagedType.IDispatch)] object pPDFCreactiveX);
    }
    
    /// <summary>
    /// Forwards bookmark control events to delegates; it handles two argument-free events, with one
    /// sink per added handler.
    /// </summary>
    [ClassInterfaceAttribute(ClassInterfaceType.None)]
    [TypeLibTypeAttribute(TypeLibTypeFlags.FHidden)]
    public sealed class _IacBookmarkCtrlEvents_SinkHelper : _IacBookmarkCtrlEvents {
        
        /// <summary>
        /// Set only by add_DoubleClick, and null in sinks created for SizeToZero.
        /// </summary>
        public _IacBookmarkCtrlEvents_DoubleClickEventHandler m_DoubleClickDelegate;
        
        public _IacBookmarkCtrlEvents_SizeToZeroEventHandler m_SizeToZeroDelegate;
        
        /// <summary>
        /// Advise cookie that remove methods pass to Unadvise for this sink.
        /// </summary>
        public int m_dwCookie;
        
        /// <summary>
        /// Runs the stored handler only when this sink was created for DoubleClick.
        /// </summary>
        public void DoubleClick() {
            if ((this.m_DoubleClickDelegate != null)) {
                this.m_DoubleClickDelegate();
            }
        }
        
        public void SizeToZero() {
            if ((this.m_SizeToZeroDelegate != null)) {
                this.m_SizeToZeroDelegate();
            }
        }
        
        /// <summary>
        /// Starts every field at 0 or null, which the null checks in the event methods rely on.
        /// </summary>
        internal _IacBookmarkCtrlEvents_SinkHelper() {
                    this.m_dwCookie = 0;
                    this.m_DoubleClickDelegate = null;
                    this.m_SizeToZeroDelegate = null;
        }
    }
    
    internal sealed partial class _IacBookmarkCtrlEvents_EventProvider : _IacBookmarkCtrlEvents_Event, System.IDisposable {
        
        /// <summary>
        /// Container cast from the constructor argument, and kept for lazy lookups.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        
        /// <summary>
        /// Sinks in add order; null before the first add and after the last removal.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        
        /// <summary>
        /// Finds the bookmark event connection point by the GUID bytes and resets the sink list.
        /// </summary>
        private void Init() {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint pConnectionPoint = null;
            System.Guid tmpGuid = new System.Guid(new byte[] {
                        82,
                        120,
                        125,
                        73,
                        31,
                        111,
                        1,
                        69,
                        151,
                        164,
                        31,
                        54,
                        125,
                        243,
                        152,
                        233});
            this.m_ConnectionPointContainer.FindConnectionPoint(ref tmpGuid, out pConnectionPoint);
            this.m_ConnectionPoint = pConnectionPoint;
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
        
        /// <summary>
        /// Connects lazily, then advises a new sink holding value; if Advise throws, nothing is
        /// listed.
        /// </summary>
        public void add_DoubleClick(_IacBookmarkCtrlEvents_DoubleClickEventHandler value) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _IacBookmarkCtrlEvents_SinkHelper eventSinkHelper = new _IacBookmarkCtrlEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(eventSinkHelper, out cookie);
                eventSinkHelper.m_dwCookie = cookie;
                eventSinkHelper.m_DoubleClickDelegate = ((_IacBookmarkCtrlEvents_DoubleClickEventHandler)(System.Delegate.Combine(eventSinkHelper.m_DoubleClickDelegate, value)));
                this.m_aEventSinkHelpers.Add(eventSinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Detaches the first equal DoubleClick handler; teardown happens only if it was the only
        /// sink left.
        /// </summary>
        public void remove_DoubleClick(_IacBookmarkCtrlEvents_DoubleClickEventHandler value) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < count); index = (index + 1)) {
                        _IacBookmarkCtrlEvents_SinkHelper eventSinkHelper = ((_IacBookmarkCtrlEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((eventSinkHelper.m_DoubleClickDelegate != null) 
                                    && eventSinkHelper.m_DoubleClickDelegate.Equals(value))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                            if ((count > 1)) {
                                break;
                            }
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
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
        /// Same steps as add_DoubleClick, storing the handler in m_SizeToZeroDelegate.
        /// </summary>
        public void add_SizeToZero(_IacBookmarkCtrlEvents_SizeToZeroEventHandler value) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _IacBookmarkCtrlEvents_SinkHelper eventSinkHelper = new _IacBookmarkCtrlEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(eventSinkHelper, out cookie);
                eventSinkHelper.m_dwCookie = cookie;
                eventSinkHelper.m_SizeToZeroDelegate = ((_IacBookmarkCtrlEvents_SizeToZeroEventHandler)(System.Delegate.Combine(eventSinkHelper.m_SizeToZeroDelegate, value)));
                this.m_aEventSinkHelpers.Add(eventSinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Matches only on m_SizeToZeroDelegate. Example: with one DoubleClick sink and one
        /// SizeToZero sink, removing the SizeToZero handler sees count 2 and keeps the connection.
        /// </summary>
        public void remove_SizeToZero(_IacBookmarkCtrlEvents_SizeToZeroEventHandler value) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < count); index = (index + 1)) {
                        _IacBookmarkCtrlEvents_SinkHelper eventSinkHelper = ((_IacBookmarkCtrlEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((eventSinkHelper.m_SizeToZeroDelegate != null) 
                                    && eventSinkHelper.m_SizeToZeroDelegate.Equals(value))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                            if ((count > 1)) {
                                break;
                            }
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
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
        /// No connection work happens here; the first add runs Init.
        /// </summary>
        public _IacBookmarkCtrlEvents_EventProvider(object container) {
            this.m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(container));
        }
        
        /// <summary>
        /// Invokes Finalize through reflection, then suppresses finalization so it does not run a
        /// second time.
        /// </summary>
        public void Dispose() {
            typeof(object).GetMethod("Finalize", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance).Invoke(this, null);
            System.GC.SuppressFinalize(this);
        }
    }
    
    /// <summary>
    /// Dual interface with one member, DoModal, which takes no arguments and returns nothing.
    /// </summary>
    [ComImport()]
    [GuidAttribute("076B9A50-7F09-4579-A190-30AC51EA7838")]
    [TypeLibTypeAttribute(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FDual)]
    public interface IacGridUnitsDlg {
        
        [DispIdAttribute(1)]
        void DoModal();
    }
    
    /// <summary>
    /// Dual interface that offers two ways to pass the initializing object, either as IDispatch or
    /// as a VARIANT, plus Refresh.
    /// </summary>
    [ComImport()]
    [GuidAttribute("406DEDFC-2E41-41E0-B01A-5FACE4630CEC")]
    [TypeLibTypeAttribute(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FDual)]
    public interface IacBookmarkCtrl {
        
        [DispIdAttribute(1)]
        void Initialize([In()] [MarshalAs(UnmanagedType.IDispatch)] object pDispatch);
        
        [DispIdAttribute(2)]
        void Refresh();
        
        /// <summary>
        /// InitializeV accepts its argument as a VARIANT, so any value that can be boxed can be
        /// passed, unlike the IDispatch-only Initialize.
        /// </summary>
        [DispIdAttribute(3)]
        void InitializeV([In()] [MarshalAs(UnmanagedType.Struct)] object Var);
    }
    
    /// <summary>
    /// Dual interface whose EnumCategories and EnumFormats each return one BSTR string rather than
    /// a collection, while Add, Remove and GetEnumerator manage items by name, by int ID and by
    /// enumeration.
    /// </summary>
    [ComImport()]
    [GuidAttribute("C57D77E6-297E-4681-9026-50F4CDCB2603")]
    [TypeLibTypeAttribute(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FDual)]
    public interface IacFormatter : IEnumerable {
        
        [DispIdAttribute(3)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string EnumCategories();
        
        /// <summary>
        /// Takes an int category, whereas Add takes a category name.
        /// </summary>
        [DispIdAttribute(4)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string EnumFormats([In()] int Category);
        
        /// <summary>
        /// Both the format and the data cross as COM types: the format as a BSTR, and the data as a
        /// VARIANT built from any boxed value.
        /// </summary>
        [DispIdAttribute(5)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string FormatData([In()] [MarshalAs(UnmanagedType.BStr)] string Format, [In()] [MarshalAs(UnmanagedType.Struct)] object Data);
        
        /// <summary>
        /// Returns a VARIANT as an object, as IacCategory.Add does.
        /// </summary>
        [DispIdAttribute(7)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object Add([In()] [MarshalAs(UnmanagedType.BStr)] string strCategoryName);
        
        [DispIdAttribute(8)]
        void Remove([In] int lCategoryID);
        
        /// <summary>
        /// DISPID_NEWENUM enumeration, wrapped as a .NET IEnumerator by the same custom marshaler
        /// that IacCategory uses.
        /// </summary>
        [DispIdAttribute(-4)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        new System.Collections.IEnumerator GetEnumerator();
    }
}
