/*
 * Connects COM connection-point events raised by several dialog objects to ordinary .NET event
 * handlers. Each EventProvider wraps an object's IConnectionPointContainer. The first handler
 * added looks up one connection point by the event interface's GUID. Every add then creates a new
 * sink helper, advises it on that point, and records the returned cookie and the single delegate
 * the sink carries. When the COM source calls a sink, the sink forwards the call only if it holds
 * a delegate for that method. Removing the last listed sink, or calling Dispose, releases the
 * point and clears the list, so a later add starts over through Init; all three operations lock on
 * the provider instance.
 */
namespace LanbeTor {
    using System;
    using System.Runtime.InteropServices;
    using System.Collections;
    using System.Threading;
    
    
    internal sealed partial class _IFindListDlgEvents_EventProvider : _IFindListDlgEvents_Event, System.IDisposable {
        
        // Fields
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Holds one sink helper per successful add, in subscription order. It is null until Init
        /// runs and is set back to null when the connection point is released; the remove accessors
        /// treat null as nothing being subscribed.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Null means either not yet connected or already released. Each add checks it to decide
        /// whether Init must run first, and Dispose checks it to decide whether there is anything
        /// to unadvise.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        
        /// <summary>
        /// Asks the container for the connection point of one outgoing event interface and starts
        /// an empty sink list. It is only called from an add accessor, while the lock is held and
        /// m_ConnectionPoint is null, so both fields are always set together.
        /// </summary>
        private void Init() {
            System.Guid g;
            System.Runtime.InteropServices.ComTypes.IConnectionPoint pCP = null;
            // The GUID built from these fields names the outgoing event interface whose connection
            // point is requested from the container.
            g = new System.Guid(
                481606203,
                (short)(21486), 
                (short)(4562), 
                ((byte)(166)), 
                ((byte)(226)), 
                ((byte)(0)), 
                ((byte)(96)), 
                ((byte)(8)), 
                ((byte)(58)), 
                ((byte)(148)), 
                ((byte)(45)));
            // If the lookup throws, neither field below has been assigned yet, so
            // m_ConnectionPoint stays null and the next add simply tries Init again.
            this.m_ConnectionPointContainer.FindConnectionPoint(ref g, out pCP);
            this.m_ConnectionPoint = pCP;
            // A new list is created on every Init, so the list that was dropped when the point was
            // last released is never reused.
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
        
        /// <summary>
        /// Each add advises a separate sink helper that carries only this handler. Adding the same
        /// handler twice therefore produces two sinks, two cookies and two calls per OK
        /// notification.
        /// </summary>
        public event _IFindListDlgEvents_OnOKEventHandler OnOK { add {
            _IFindListDlgEvents_SinkHelper oSink;
            int dwCookie;
            bool _calllockheld = false;
            try {
                // The lock on the provider itself serializes adds, removes and Dispose. The flag
                // records whether the monitor was actually entered, so the finally block never
                // exits a monitor it does not hold.
                System.Threading.Monitor.Enter(this, ref _calllockheld);
                // The connection is made lazily: the first add, or the first add after the last
                // remove or a Dispose, performs the lookup.
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                oSink = new _IFindListDlgEvents_SinkHelper();
                // Advise hands the sink to the COM source and returns the cookie needed to
                // unadvise it later. If Advise throws, the sink is never listed and no delegate is
                // stored on it.
                this.m_ConnectionPoint.Advise(oSink, out dwCookie);
                oSink.m_dwCookie = dwCookie;
                // Until this assignment the sink's OnOK field is null, so an OnOK call that
                // reaches the sink earlier does nothing.
                oSink.m_OnOKDelegate = value;
                // Listing the sink is what lets remove and Dispose find its cookie later.
                this.m_aEventSinkHelpers.Add(oSink);
            }
            finally {
                if (_calllockheld) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        // Finds the first sink whose OnOK delegate equals the handler, using delegate equality
        // (same target and method), and unadvises only that sink. Other sinks stay connected,
        // including those created for other events.
        remove {
            int iEventSinkHelperIndex;
            int limit;
            _IFindListDlgEvents_SinkHelper oSinkHelper;
            bool _calllockheld = false;
            try {
                System.Threading.Monitor.Enter(this, ref _calllockheld);
                // A null list means nothing was ever added or the point was already released, so
                // the remove does nothing.
                if ((this.m_aEventSinkHelpers != null)) {
                    // limit is the count taken before any removal. It can still be used safely
                    // because the loop breaks immediately after RemoveAt, before any shifted index
                    // is read.
                    limit = this.m_aEventSinkHelpers.Count;
                    iEventSinkHelperIndex = 0;
                    for (
                    ; (iEventSinkHelperIndex < limit); 
                    iEventSinkHelperIndex = (iEventSinkHelperIndex + 1)) {
                        oSinkHelper = ((_IFindListDlgEvents_SinkHelper)(this.m_aEventSinkHelpers[iEventSinkHelperIndex]));
                        // Sinks created for OnCancel or OnInitDialog have a null OnOK field, so
                        // they are skipped here.
                        if (((oSinkHelper.m_OnOKDelegate != null) 
                                    && oSinkHelper.m_OnOKDelegate.Equals(value))) {
                            this.m_aEventSinkHelpers.RemoveAt(iEventSinkHelperIndex);
                            // The cookie from Advise is what identifies this particular sink to
                            // the COM source.
                            this.m_ConnectionPoint.Unadvise(oSinkHelper.m_dwCookie);
                            // Example: with the list [OnOK sink, OnCancel sink], limit is 2. After
                            // the OnOK sink is removed the loop stops and the connection stays
                            // open for the OnCancel sink. With limit 1 the list is now empty, so
                            // control falls through to the release.
                            if ((limit > 1)) {
                                break;
                            }
                            // Releases the runtime wrapper's reference to the connection point.
                            // Nulling both fields returns the provider to its initial state, so
                            // the next add calls Init again.
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                if (_calllockheld) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        } }
        
        /// <summary>
        /// Follows the same steps as the OnOK add, but the new sink stores the handler in its
        /// OnCancel field, so it forwards only cancel notifications.
        /// </summary>
        public event _IFindListDlgEvents_OnCancelEventHandler OnCancel { add {
            _IFindListDlgEvents_SinkHelper oSink;
            int dwCookie;
            bool _calllockheld = false;
            try {
                System.Threading.Monitor.Enter(this, ref _calllockheld);
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                oSink = new _IFindListDlgEvents_SinkHelper();
                this.m_ConnectionPoint.Advise(oSink, out dwCookie);
                oSink.m_dwCookie = dwCookie;
                // Until this assignment the sink's cancel field is null, so a call that arrives
                // first is dropped.
                oSink.m_OnCancelDelegate = value;
                this.m_aEventSinkHelpers.Add(oSink);
            }
            finally {
                if (_calllockheld) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        // Example: a handler C added twice gives the list [C1, C2]. The first remove matches C1 at
        // index 0 with limit 2, unadvises it and stops. The second remove sees limit 1, removes C2
        // and releases the point.
        remove {
            int iEventSinkHelperIndex;
            int limit;
            _IFindListDlgEvents_SinkHelper oSinkHelper;
            bool _calllockheld = false;
            try {
                System.Threading.Monitor.Enter(this, ref _calllockheld);
                if ((this.m_aEventSinkHelpers != null)) {
                    limit = this.m_aEventSinkHelpers.Count;
                    iEventSinkHelperIndex = 0;
                    for (
                    ; (iEventSinkHelperIndex < limit); 
                    iEventSinkHelperIndex = (iEventSinkHelperIndex + 1)) {
                        oSinkHelper = ((_IFindListDlgEvents_SinkHelper)(this.m_aEventSinkHelpers[iEventSinkHelperIndex]));
                        // Only sinks that were created by the OnCancel add can match here.
                        if (((oSinkHelper.m_OnCancelDelegate != null) 
                                    && oSinkHelper.m_OnCancelDelegate.Equals(value))) {
                            this.m_aEventSinkHelpers.RemoveAt(iEventSinkHelperIndex);
                            this.m_ConnectionPoint.Unadvise(oSinkHelper.m_dwCookie);
                            if ((limit > 1)) {
                                break;
                            }
                            // This is reached only when the matched sink was the sole entry in the
                            // list.
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                if (_calllockheld) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        } }
        
        /// <summary>
        /// Creates and advises a dedicated sink for an init-dialog handler, connecting first
        /// through Init if no point is held.
        /// </summary>
        public event _IFindListDlgEvents_OnInitDialogEventHandler OnInitDialog { add {
            _IFindListDlgEvents_SinkHelper oSink;
            int dwCookie;
            bool _calllockheld = false;
            try {
                System.Threading.Monitor.Enter(this, ref _calllockheld);
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                oSink = new _IFindListDlgEvents_SinkHelper();
                this.m_ConnectionPoint.Advise(oSink, out dwCookie);
                oSink.m_dwCookie = dwCookie;
                // Storing the delegate on the sink, rather than on the provider, means each
                // advised sink responds to this one event only.
                oSink.m_OnInitDialogDelegate = value;
                this.m_aEventSinkHelpers.Add(oSink);
            }
            finally {
                if (_calllockheld) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        // Removes one matching init-dialog sink per call. A handler that was never added leaves
        // the list and the connection untouched.
        remove {
            int iEventSinkHelperIndex;
            int limit;
            _IFindListDlgEvents_SinkHelper oSinkHelper;
            bool _calllockheld = false;
            try {
                System.Threading.Monitor.Enter(this, ref _calllockheld);
                if ((this.m_aEventSinkHelpers != null)) {
                    limit = this.m_aEventSinkHelpers.Count;
                    iEventSinkHelperIndex = 0;
                    for (
                    ; (iEventSinkHelperIndex < limit); 
                    iEventSinkHelperIndex = (iEventSinkHelperIndex + 1)) {
                        oSinkHelper = ((_IFindListDlgEvents_SinkHelper)(this.m_aEventSinkHelpers[iEventSinkHelperIndex]));
                        // The null check skips sinks serving the other two events, whose
                        // init-dialog field stays null.
                        if (((oSinkHelper.m_OnInitDialogDelegate != null) 
                                    && oSinkHelper.m_OnInitDialogDelegate.Equals(value))) {
                            this.m_aEventSinkHelpers.RemoveAt(iEventSinkHelperIndex);
                            this.m_ConnectionPoint.Unadvise(oSinkHelper.m_dwCookie);
                            // More than one entry before removal means other sinks still need the
                            // connection, so it is kept.
                            if ((limit > 1)) {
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
                if (_calllockheld) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        } }
        
        /// <summary>
        /// Only stores the container; no COM call is made until the first add. The cast throws if
        /// container does not expose IConnectionPointContainer.
        /// </summary>
        public _IFindListDlgEvents_EventProvider(object container) {
            this.m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(container));
        }
        
        /// <summary>
        /// Unadvises every listed sink and releases the connection point in one locked step, which
        /// leaves the provider as if newly built. Calling it again, or before any add, finds
        /// m_ConnectionPoint null and only suppresses finalization.
        /// </summary>
        public void Dispose() {
            int iEventSinkHelperIndex;
            int limit;
            _IFindListDlgEvents_SinkHelper oSinkHelper;
            bool _calllockheld = false;
            try {
                System.Threading.Monitor.Enter(this, ref _calllockheld);
                if ((this.m_ConnectionPoint != null)) {
                    // This loop does not change the list, so limit stays valid for the whole pass.
                    limit = this.m_aEventSinkHelpers.Count;
                    iEventSinkHelperIndex = 0;
                    for (
                    ; (iEventSinkHelperIndex < limit); 
                    iEventSinkHelperIndex = (iEventSinkHelperIndex + 1)) {
                        oSinkHelper = ((_IFindListDlgEvents_SinkHelper)(this.m_aEventSinkHelpers[iEventSinkHelperIndex]));
                        // Every cookie is unadvised, whatever event its sink serves. The helpers
                        // themselves are dropped along with the list below.
                        this.m_ConnectionPoint.Unadvise(oSinkHelper.m_dwCookie);
                    }
                    // Released only after all sinks are unadvised, because Unadvise needs the live
                    // connection point.
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                    this.m_ConnectionPoint = null;
                    this.m_aEventSinkHelpers = null;
                }
            }
            finally {
                if (_calllockheld) {
                    System.Threading.Monitor.Exit(this);
                }
            }
            // Then keeps the finalizer from running when the object is collected.
            System.GC.SuppressFinalize(this);
        }
    }
    
    /// <summary>
    /// The COM-visible sink that the new-profile provider advises on its connection point. It
    /// implements the event interface's five methods and forwards each one to the delegate field
    /// that matches it, when that field is non-null. ClassInterfaceType.None exposes it to COM only
    /// through the interfaces it implements, and FHidden marks it as hidden in type library
    /// listings.
    /// </summary>
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    public sealed class _INewProfileDlgEvents_SinkHelper : _INewProfileDlgEvents {
        
        // Fields
        public _INewProfileDlgEvents_OnOKEventHandler m_OnOKDelegate;
        /// <summary>
        /// The provider's add accessors set only one of these delegate fields on each sink and
        /// leave the others null, so each sink answers only the event it was created for.
        /// </summary>
        public _INewProfileDlgEvents_OnCancelEventHandler m_OnCancelDelegate;
        public _INewProfileDlgEvents_OnInitDialogEventHandler m_OnInitDialogDelegate;
        public _INewProfileDlgEvents_OnChangeEventHandler m_OnChangeDelegate;
        public _INewProfileDlgEvents_PostOnInitDialogEventHandler m_PostOnInitDialogDelegate;
        /// <summary>
        /// The cookie returned by Advise, which the provider stores and later passes to Unadvise.
        /// It is 0 until the provider assigns it.
        /// </summary>
        public int m_dwCookie;
        
        /// <summary>
        /// Called by the COM source. With no OK delegate the call returns without effect, which is
        /// the normal case for sinks created for other events.
        /// </summary>
        public void OnOK(object sender) {
            if ((this.m_OnOKDelegate != null)) {
                this.m_OnOKDelegate(sender);
                return;
            }
        }
        
        /// <summary>
        /// Forwards the sender to the cancel handler if this sink holds one; otherwise it does
        /// nothing.
        /// </summary>
        public void OnCancel(object sender) {
            if ((this.m_OnCancelDelegate != null)) {
                this.m_OnCancelDelegate(sender);
                return;
            }
        }
        
        /// <summary>
        /// Invokes the init-dialog handler only on the sink that was created for it.
        /// </summary>
        public void OnInitDialog(object sender) {
            if ((this.m_OnInitDialogDelegate != null)) {
                this.m_OnInitDialogDelegate(sender);
                return;
            }
        }
        
        /// <summary>
        /// Passes the sender and the attribute identifier through unchanged to the change handler,
        /// if one is set.
        /// </summary>
        public void OnChange(object sender, IManage.AttributeID Attr) {
            if ((this.m_OnChangeDelegate != null)) {
                this.m_OnChangeDelegate(sender, Attr);
                return;
            }
        }
        
        /// <summary>
        /// Forwards the post-init notification to its handler; a null field makes it a no-op.
        /// </summary>
        public void PostOnInitDialog(object sender) {
            if ((this.m_PostOnInitDialogDelegate != null)) {
                this.m_PostOnInitDialogDelegate(sender);
                return;
            }
        }
        
        /// <summary>
        /// Internal, so only this assembly can create sinks. The sink starts with cookie 0 and
        /// every delegate null, matching the field defaults, until the provider fills them in after
        /// Advise.
        /// </summary>
        internal _INewProfileDlgEvents_SinkHelper() {
            this.m_dwCookie = 0;
            this.m_OnOKDelegate = null;
            this.m_OnCancelDelegate = null;
            this.m_OnInitDialogDelegate = null;
            this.m_OnChangeDelegate = null;
            this.m_PostOnInitDialogDelegate = null;
        }
    }
    
    internal sealed partial class _INewProfileDlgEvents_EventProvider : _INewProfileDlgEvents_Event, System.IDisposable {
        
        // Fields
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// One sink per add, in order; null before the first Init and after release.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Non-null exactly while the provider is connected; this is the state each add tests
        /// before calling Init.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        
        /// <summary>
        /// Performs the same lazy lookup as the find-list provider, but for the new-profile event
        /// interface. It runs only under the lock and only when no point is held.
        /// </summary>
        private void Init() {
            System.Guid g;
            System.Runtime.InteropServices.ComTypes.IConnectionPoint pCP = null;
            // These GUID fields identify the new-profile event interface requested from the
            // container.
            g = new System.Guid(
                510298179, 
                (short)(21704), 
                (short)(4562), 
                ((byte)(166)), 
                ((byte)(226)), 
                ((byte)(0)), 
                ((byte)(96)), 
                ((byte)(8)), 
                ((byte)(58)), 
                ((byte)(148)), 
                ((byte)(45)));
            // A failing lookup throws before either assignment below, so the provider stays
            // unconnected and can retry.
            this.m_ConnectionPointContainer.FindConnectionPoint(ref g, out pCP);
            this.m_ConnectionPoint = pCP;
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
        
        /// <summary>
        /// Every OK handler added gets its own advised sink and cookie, so the COM source calls it
        /// once per add.
        /// </summary>
        public event _INewProfileDlgEvents_OnOKEventHandler OnOK { add {
            _INewProfileDlgEvents_SinkHelper oSink;
            int dwCookie;
            bool _calllockheld = false;
            try {
                // Locking on this instance makes the null check, Init and list update a single
                // step, so two threads adding at once cannot both run Init.
                System.Threading.Monitor.Enter(this, ref _calllockheld);
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                oSink = new _INewProfileDlgEvents_SinkHelper();
                // The returned cookie is kept on the sink itself, pairing each handler with the
                // registration that must be undone.
                this.m_ConnectionPoint.Advise(oSink, out dwCookie);
                oSink.m_dwCookie = dwCookie;
                oSink.m_OnOKDelegate = value;
                // Added only after Advise succeeds, so every listed sink has a valid cookie.
                this.m_aEventSinkHelpers.Add(oSink);
            }
            finally {
                if (_calllockheld) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        // Matches on the OK field alone, so removing an OK handler never disconnects a cancel,
        // change or init sink that happens to share the same delegate.
        remove {
            int iEventSinkHelperIndex;
            int limit;
            _INewProfileDlgEvents_SinkHelper oSinkHelper;
            bool _calllockheld = false;
            try {
                System.Threading.Monitor.Enter(this, ref _calllockheld);
                // Nothing to remove if no add has happened since the last release.
                if ((this.m_aEventSinkHelpers != null)) {
                    limit = this.m_aEventSinkHelpers.Count;
                    iEventSinkHelperIndex = 0;
                    for (
                    ; (iEventSinkHelperIndex < limit); 
                    iEventSinkHelperIndex = (iEventSinkHelperIndex + 1)) {
                        oSinkHelper = ((_INewProfileDlgEvents_SinkHelper)(this.m_aEventSinkHelpers[iEventSinkHelperIndex]));
                        // Uses delegate equality, so an equivalent delegate built for the same
                        // method and target also matches.
                        if (((oSinkHelper.m_OnOKDelegate != null) 
                                    && oSinkHelper.m_OnOKDelegate.Equals(value))) {
                            this.m_aEventSinkHelpers.RemoveAt(iEventSinkHelperIndex);
                            this.m_ConnectionPoint.Unadvise(oSinkHelper.m_dwCookie);
                            // Example: with three listed sinks, limit is 3, so removing one leaves
                            // two connected and keeps the point. Only a list of exactly one entry
                            // leads to the release.
                            if ((limit > 1)) {
                                break;
                            }
                            // Dropping the point and the list together keeps the rule that both
                            // are null or both are set.
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                if (_calllockheld) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        } }
        
        /// <summary>
        /// Same add sequence as OK, with the handler stored in the sink's cancel field.
        /// </summary>
        public event _INewProfileDlgEvents_OnCancelEventHandler OnCancel { add {
            _INewProfileDlgEvents_SinkHelper oSink;
            int dwCookie;
            bool _calllockheld = false;
            try {
                System.Threading.Monitor.Enter(this, ref _calllockheld);
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                oSink = new _INewProfileDlgEvents_SinkHelper();
                this.m_ConnectionPoint.Advise(oSink, out dwCookie);
                oSink.m_dwCookie = dwCookie;
                // A sink's cancel field is set only here, after Advise has succeeded.
                oSink.m_OnCancelDelegate = value;
                this.m_aEventSinkHelpers.Add(oSink);
            }
            finally {
                if (_calllockheld) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        // Removes the first sink whose cancel delegate matches, then stops, so duplicates need one
        // remove each.
        remove {
            int iEventSinkHelperIndex;
            int limit;
            _INewProfileDlgEvents_SinkHelper oSinkHelper;
            bool _calllockheld = false;
            try {
                System.Threading.Monitor.Enter(this, ref _calllockheld);
                if ((this.m_aEventSinkHelpers != null)) {
                    limit = this.m_aEventSinkHelpers.Count;
                    iEventSinkHelperIndex = 0;
                    for (
                    ; (iEventSinkHelperIndex < limit); 
                    iEventSinkHelperIndex = (iEventSinkHelperIndex + 1)) {
                        oSinkHelper = ((_INewProfileDlgEvents_SinkHelper)(this.m_aEventSinkHelpers[iEventSinkHelperIndex]));
                        // Sinks for the other four events fail this check because their cancel
                        // field is null.
                        if (((oSinkHelper.m_OnCancelDelegate != null) 
                                    && oSinkHelper.m_OnCancelDelegate.Equals(value))) {
                            this.m_aEventSinkHelpers.RemoveAt(iEventSinkHelperIndex);
                            this.m_ConnectionPoint.Unadvise(oSinkHelper.m_dwCookie);
                            // Keeps the connection when other sinks still depend on it.
                            if ((limit > 1)) {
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
                if (_calllockheld) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        } }
        
        /// <summary>
        /// Connects if needed, then advises a sink that carries only the init-dialog handler.
        /// </summary>
        public event _INewProfileDlgEvents_OnInitDialogEventHandler OnInitDialog { add {
            _INewProfileDlgEvents_SinkHelper oSink;
            int dwCookie;
            bool _calllockheld = false;
            try {
                System.Threading.Monitor.Enter(this, ref _calllockheld);
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                oSink = new _INewProfileDlgEvents_SinkHelper();
                this.m_ConnectionPoint.Advise(oSink, out dwCookie);
                oSink.m_dwCookie = dwCookie;
                // Set after Advise, so an init-dialog call that arrives in between finds null and
                // is ignored.
                oSink.m_OnInitDialogDelegate = value;
                this.m_aEventSinkHelpers.Add(oSink);
            }
            finally {
                if (_calllockheld) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        // Unadvises one init-dialog sink per call. An unknown handler leaves every sink in place.
        remove {
            int iEventSinkHelperIndex;
            int limit;
            _INewProfileDlgEvents_SinkHelper oSinkHelper;
            bool _calllockheld = false;
            try {
                System.Threading.Monitor.Enter(this, ref _calllockheld);
                if ((this.m_aEventSinkHelpers != null)) {
                    limit = this.m_aEventSinkHelpers.Count;
                    iEventSinkHelperIndex = 0;
                    for (
                    ; (iEventSinkHelperIndex < limit); 
                    iEventSinkHelperIndex = (iEventSinkHelperIndex + 1)) {
                        oSinkHelper = ((_INewProfileDlgEvents_SinkHelper)(this.m_aEventSinkHelpers[iEventSinkHelperIndex]));
                        // Only sinks created by the init-dialog add can satisfy this test.
                        if (((oSinkHelper.m_OnInitDialogDelegate != null) 
                                    && oSinkHelper.m_OnInitDialogDelegate.Equals(value))) {
                            this.m_aEventSinkHelpers.RemoveAt(iEventSinkHelperIndex);
                            this.m_ConnectionPoint.Unadvise(oSinkHelper.m_dwCookie);
                            if ((limit > 1)) {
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
                if (_calllockheld) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        } }
        
        /// <summary>
        /// Change handlers take the sender plus an attribute identifier. The provider only stores
        /// the delegate; the sink forwards both arguments when the COM source calls it.
        /// </summary>
        public event _INewProfileDlgEvents_OnChangeEventHandler OnChange { add {
            _INewProfileDlgEvents_SinkHelper oSink;
            int dwCookie;
            bool _calllockheld = false;
            try {
                System.Threading.Monitor.Enter(this, ref _calllockheld);
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                oSink = new _INewProfileDlgEvents_SinkHelper();
                this.m_ConnectionPoint.Advise(oSink, out dwCookie);
                oSink.m_dwCookie = dwCookie;
                // This is the only place the change field is set, so a change sink forwards
                // nothing else.
                oSink.m_OnChangeDelegate = value;
                this.m_aEventSinkHelpers.Add(oSink);
            }
            finally {
                if (_calllockheld) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        // Removes the first sink holding an equal change delegate, then stops.
        remove {
            int iEventSinkHelperIndex;
            int limit;
            _INewProfileDlgEvents_SinkHelper oSinkHelper;
            bool _calllockheld = false;
            try {
                System.Threading.Monitor.Enter(this, ref _calllockheld);
                if ((this.m_aEventSinkHelpers != null)) {
                    limit = this.m_aEventSinkHelpers.Count;
                    iEventSinkHelperIndex = 0;
                    for (
                    ; (iEventSinkHelperIndex < limit); 
                    iEventSinkHelperIndex = (iEventSinkHelperIndex + 1)) {
                        oSinkHelper = ((_INewProfileDlgEvents_SinkHelper)(this.m_aEventSinkHelpers[iEventSinkHelperIndex]));
                        // A null change field marks a sink that belongs to some other event.
                        if (((oSinkHelper.m_OnChangeDelegate != null) 
                                    && oSinkHelper.m_OnChangeDelegate.Equals(value))) {
                            this.m_aEventSinkHelpers.RemoveAt(iEventSinkHelperIndex);
                            this.m_ConnectionPoint.Unadvise(oSinkHelper.m_dwCookie);
                            // Example: adding OK and then change gives limit 2, so removing the
                            // change handler unadvises only its sink and leaves the point open for
                            // OK.
                            if ((limit > 1)) {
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
                if (_calllockheld) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        } }
        
        /// <summary>
        /// Advises a sink for the notification that follows init-dialog, connecting first if no
        /// point is held.
        /// </summary>
        public event _INewProfileDlgEvents_PostOnInitDialogEventHandler PostOnInitDialog { add {
            _INewProfileDlgEvents_SinkHelper oSink;
            int dwCookie;
            bool _calllockheld = false;
            try {
                System.Threading.Monitor.Enter(this, ref _calllockheld);
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                oSink = new _INewProfileDlgEvents_SinkHelper();
                this.m_ConnectionPoint.Advise(oSink, out dwCookie);
                oSink.m_dwCookie = dwCookie;
                // The post-init field is set after Advise returns, while the lock is still held.
                oSink.m_PostOnInitDialogDelegate = value;
                this.m_aEventSinkHelpers.Add(oSink);
            }
            finally {
                if (_calllockheld) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        // Matches on the post-init field only and removes a single sink per call.
        remove {
            int iEventSinkHelperIndex;
            int limit;
            _INewProfileDlgEvents_SinkHelper oSinkHelper;
            bool _calllockheld = false;
            try {
                System.Threading.Monitor.Enter(this, ref _calllockheld);
                if ((this.m_aEventSinkHelpers != null)) {
                    limit = this.m_aEventSinkHelpers.Count;
                    iEventSinkHelperIndex = 0;
                    for (
                    ; (iEventSinkHelperIndex < limit); 
                    iEventSinkHelperIndex = (iEventSinkHelperIndex + 1)) {
                        oSinkHelper = ((_INewProfileDlgEvents_SinkHelper)(this.m_aEventSinkHelpers[iEventSinkHelperIndex]));
                        // Sinks for the other four events have this field null and are skipped.
                        if (((oSinkHelper.m_PostOnInitDialogDelegate != null) 
                                    && oSinkHelper.m_PostOnInitDialogDelegate.Equals(value))) {
                            this.m_aEventSinkHelpers.RemoveAt(iEventSinkHelperIndex);
                            this.m_ConnectionPoint.Unadvise(oSinkHelper.m_dwCookie);
                            // The count before removal decides whether the release below can run.
                            if ((limit > 1)) {
                                break;
                            }
                            // Reached only when the removed sink was the last one, which returns
                            // the provider to its initial state.
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                if (_calllockheld) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        } }
        
        /// <summary>
        /// Stores the container without touching COM; the cast throws if the object lacks
        /// IConnectionPointContainer.
        /// </summary>
        public _INewProfileDlgEvents_EventProvider(object container) {
            this.m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(container));
        }
        
        /// <summary>
        /// Unadvises all five kinds of sinks at once, then releases the point. A second call does
        /// nothing beyond suppressing finalization.
        /// </summary>
        public void Dispose() {
            int iEventSinkHelperIndex;
            int limit;
            _INewProfileDlgEvents_SinkHelper oSinkHelper;
            bool _calllockheld = false;
            try {
                System.Threading.Monitor.Enter(this, ref _calllockheld);
                if ((this.m_ConnectionPoint != null)) {
                    // If the point is non-null the list is also non-null, because both are set in
                    // Init and cleared together.
                    limit = this.m_aEventSinkHelpers.Count;
                    iEventSinkHelperIndex = 0;
                    for (
                    ; (iEventSinkHelperIndex < limit); 
                    iEventSinkHelperIndex = (iEventSinkHelperIndex + 1)) {
                        oSinkHelper = ((_INewProfileDlgEvents_SinkHelper)(this.m_aEventSinkHelpers[iEventSinkHelperIndex]));
                        // The list is read but never modified, so every cookie is visited exactly
                        // once.
                        this.m_ConnectionPoint.Unadvise(oSinkHelper.m_dwCookie);
                    }
                    // Release follows the last Unadvise; after this the next add reconnects
                    // through Init.
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                    this.m_ConnectionPoint = null;
                    this.m_aEventSinkHelpers = null;
                }
            }
            finally {
                if (_calllockheld) {
                    System.Threading.Monitor.Exit(this);
                }
            }
            // Then keeps the finalizer from running when the object is collected.
            System.GC.SuppressFinalize(this);
        }
    }
    
    /// <summary>
    /// The sink for check-out-information dialog events. It forwards the three notifications, OK,
    /// cancel and init-dialog, to whichever of its delegate fields is non-null. The attributes hide
    /// it in type libraries and expose it to COM only through its implemented interface.
    /// </summary>
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public sealed class _ICheckedoutInfoDlgEvents_SinkHelper : _ICheckedoutInfoDlgEvents {
        
        // Fields
        public _ICheckedoutInfoDlgEvents_OnOKEventHandler m_OnOKDelegate;
        /// <summary>
        /// Each provider add fills in one of these delegate fields, so the sink forwards a single
        /// event.
        /// </summary>
        public _ICheckedoutInfoDlgEvents_OnCancelEventHandler m_OnCancelDelegate;
        public _ICheckedoutInfoDlgEvents_OnInitDialogEventHandler m_OnInitDialogDelegate;
        /// <summary>
        /// The registration cookie, which stays 0 until the provider stores the value returned by
        /// Advise.
        /// </summary>
        public int m_dwCookie;
        
        /// <summary>
        /// Does nothing unless this sink was created for an OK handler.
        /// </summary>
        public void OnOK(object sender) {
            if ((this.m_OnOKDelegate != null)) {
                this.m_OnOKDelegate(sender);
                return;
            }
        }
        
        /// <summary>
        /// Forwards the sender to the cancel handler when one is present.
        /// </summary>
        public void OnCancel(object sender) {
            if ((this.m_OnCancelDelegate != null)) {
                this.m_OnCancelDelegate(sender);
                return;
            }
        }
        
        /// <summary>
        /// Forwards init-dialog only from the sink that holds that delegate.
        /// </summary>
        public void OnInitDialog(object sender) {
            if ((this.m_OnInitDialogDelegate != null)) {
                this.m_OnInitDialogDelegate(sender);
                return;
            }
        }
        
        /// <summary>
        /// Only this assembly can construct it; every delegate starts null and the cookie starts at
        /// 0.
        /// </summary>
        internal _ICheckedoutInfoDlgEvents_SinkHelper() {
            this.m_dwCookie = 0;
            this.m_OnOKDelegate = null;
            this.m_OnCancelDelegate = null;
            this.m_OnInitDialogDelegate = null;
        }
    }
    
    internal sealed partial class _ICheckedoutInfoDlgEvents_EventProvider : _ICheckedoutInfoDlgEvents_Event, System.IDisposable {
        
        // Fields
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// One sink per added handler; it is rebuilt by Init after each release.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Cleared on the last remove and on Dispose, and then tested by the next add to reconnect.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        
        /// <summary>
        /// Requests the connection point for the check-out-information event interface, and is only
        /// called while the lock is held and no point exists.
        /// </summary>
        private void Init() {
            System.Guid g;
            System.Runtime.InteropServices.ComTypes.IConnectionPoint pCP = null;
            // These GUID fields name the check-out-information event interface.
            g = new System.Guid(
                1900694418, 
                (short)(6217), 
                (short)(4563), 
                ((byte)(173)), 
                ((byte)(45)), 
                ((byte)(0)), 
                ((byte)(192)), 
                ((byte)(79)), 
                ((byte)(104)), 
                ((byte)(3)), 
                ((byte)(208)));
            // If the container rejects the request, the exception leaves the fields untouched.
            this.m_ConnectionPointContainer.FindConnectionPoint(ref g, out pCP);
            this.m_ConnectionPoint = pCP;
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
        
        /// <summary>
        /// Each OK add creates and advises a new sink, so repeated adds of one handler give
        /// repeated calls.
        /// </summary>
        public event _ICheckedoutInfoDlgEvents_OnOKEventHandler OnOK { add {
            _ICheckedoutInfoDlgEvents_SinkHelper oSink;
            int dwCookie;
            bool _calllockheld = false;
            try {
                System.Threading.Monitor.Enter(this, ref _calllockheld);
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                oSink = new _ICheckedoutInfoDlgEvents_SinkHelper();
                // If Advise throws, the finally block still releases the lock and the sink is
                // discarded.
                this.m_ConnectionPoint.Advise(oSink, out dwCookie);
                oSink.m_dwCookie = dwCookie;
                oSink.m_OnOKDelegate = value;
                this.m_aEventSinkHelpers.Add(oSink);
            }
            finally {
                if (_calllockheld) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        // Unadvises the first sink whose OK delegate equals the handler and leaves every other
        // sink connected.
        remove {
            int iEventSinkHelperIndex;
            int limit;
            _ICheckedoutInfoDlgEvents_SinkHelper oSinkHelper;
            bool _calllockheld = false;
            try {
                System.Threading.Monitor.Enter(this, ref _calllockheld);
                if ((this.m_aEventSinkHelpers != null)) {
                    limit = this.m_aEventSinkHelpers.Count;
                    iEventSinkHelperIndex = 0;
                    for (
                    ; (iEventSinkHelperIndex < limit); 
                    iEventSinkHelperIndex = (iEventSinkHelperIndex + 1)) {
                        oSinkHelper = ((_ICheckedoutInfoDlgEvents_SinkHelper)(this.m_aEventSinkHelpers[iEventSinkHelperIndex]));
                        // Cancel and init-dialog sinks have a null OK field and are passed over.
                        if (((oSinkHelper.m_OnOKDelegate != null) 
                                    && oSinkHelper.m_OnOKDelegate.Equals(value))) {
                            this.m_aEventSinkHelpers.RemoveAt(iEventSinkHelperIndex);
                            this.m_ConnectionPoint.Unadvise(oSinkHelper.m_dwCookie);
                            // Example: if OK has been added twice, limit is 2, so one remove drops
                            // one sink and keeps the point. The next remove sees limit 1 and
                            // releases it.
                            if ((limit > 1)) {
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
                if (_calllockheld) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        } }
        
        /// <summary>
        /// Same flow as the OK add, with the handler stored in the cancel field.
        /// </summary>
        public event _ICheckedoutInfoDlgEvents_OnCancelEventHandler OnCancel { add {
            _ICheckedoutInfoDlgEvents_SinkHelper oSink;
            int dwCookie;
            bool _calllockheld = false;
            try {
                System.Threading.Monitor.Enter(this, ref _calllockheld);
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                oSink = new _ICheckedoutInfoDlgEvents_SinkHelper();
                this.m_ConnectionPoint.Advise(oSink, out dwCookie);
                oSink.m_dwCookie = dwCookie;
                oSink.m_OnCancelDelegate = value;
                this.m_aEventSinkHelpers.Add(oSink);
            }
            finally {
                if (_calllockheld) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        // Finds and unadvises one cancel sink per call; a handler that is not found causes no
        // change.
        remove {
            int iEventSinkHelperIndex;
            int limit;
            _ICheckedoutInfoDlgEvents_SinkHelper oSinkHelper;
            bool _calllockheld = false;
            try {
                System.Threading.Monitor.Enter(this, ref _calllockheld);
                if ((this.m_aEventSinkHelpers != null)) {
                    limit = this.m_aEventSinkHelpers.Count;
                    iEventSinkHelperIndex = 0;
                    for (
                    ; (iEventSinkHelperIndex < limit); 
                    iEventSinkHelperIndex = (iEventSinkHelperIndex + 1)) {
                        oSinkHelper = ((_ICheckedoutInfoDlgEvents_SinkHelper)(this.m_aEventSinkHelpers[iEventSinkHelperIndex]));
                        if (((oSinkHelper.m_OnCancelDelegate != null) 
                                    && oSinkHelper.m_OnCancelDelegate.Equals(value))) {
                            this.m_aEventSinkHelpers.RemoveAt(iEventSinkHelperIndex);
                            this.m_ConnectionPoint.Unadvise(oSinkHelper.m_dwCookie);
                            if ((limit > 1)) {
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
                if (_calllockheld) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        } }
        
        /// <summary>
        /// Advises a dedicated init-dialog sink after connecting if no point is held.
        /// </summary>
        public event _ICheckedoutInfoDlgEvents_OnInitDialogEventHandler OnInitDialog { add {
            _ICheckedoutInfoDlgEvents_SinkHelper oSink;
            int dwCookie;
            bool _calllockheld = false;
            try {
                System.Threading.Monitor.Enter(this, ref _calllockheld);
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                oSink = new _ICheckedoutInfoDlgEvents_SinkHelper();
                this.m_ConnectionPoint.Advise(oSink, out dwCookie);
                oSink.m_dwCookie = dwCookie;
                oSink.m_OnInitDialogDelegate = value;
                this.m_aEventSinkHelpers.Add(oSink);
            }
            finally {
                if (_calllockheld) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        // Removes the first matching init-dialog sink and releases the point only when it was the
        // last one listed.
        remove {
            int iEventSinkHelperIndex;
            int limit;
            _ICheckedoutInfoDlgEvents_SinkHelper oSinkHelper;
            bool _calllockheld = false;
            try {
                System.Threading.Monitor.Enter(this, ref _calllockheld);
                if ((this.m_aEventSinkHelpers != null)) {
                    limit = this.m_aEventSinkHelpers.Count;
                    iEventSinkHelperIndex = 0;
                    for (
                    ; (iEventSinkHelperIndex < limit); 
                    iEventSinkHelperIndex = (iEventSinkHelperIndex + 1)) {
                        oSinkHelper = ((_ICheckedoutInfoDlgEvents_SinkHelper)(this.m_aEventSinkHelpers[iEventSinkHelperIndex]));
                        if (((oSinkHelper.m_OnInitDialogDelegate != null) 
                                    && oSinkHelper.m_OnInitDialogDelegate.Equals(value))) {
                            this.m_aEventSinkHelpers.RemoveAt(iEventSinkHelperIndex);
                            this.m_ConnectionPoint.Unadvise(oSinkHelper.m_dwCookie);
                            // A larger count before removal means other sinks remain, so the loop
                            // stops without releasing.
                            if ((limit > 1)) {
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
                if (_calllockheld) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        } }
        
        /// <summary>
        /// Keeps the container for the later lazy lookup; the cast fails at once if the object
        /// cannot serve connection points.
        /// </summary>
        public _ICheckedoutInfoDlgEvents_EventProvider(object container) {
            this.m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(container));
        }
        
        /// <summary>
        /// Unadvises every listed sink and releases the point under the lock, then suppresses
        /// finalization outside it.
        /// </summary>
        public void Dispose() {
            int iEventSinkHelperIndex;
            int limit;
            _ICheckedoutInfoDlgEvents_SinkHelper oSinkHelper;
            bool _calllockheld = false;
            try {
                System.Threading.Monitor.Enter(this, ref _calllockheld);
                if ((this.m_ConnectionPoint != null)) {
                    // Safe to read because a non-null point implies Init created the list.
                    limit = this.m_aEventSinkHelpers.Count;
                    iEventSinkHelperIndex = 0;
                    for (
                    ; (iEventSinkHelperIndex < limit); 
                    iEventSinkHelperIndex = (iEventSinkHelperIndex + 1)) {
                        oSinkHelper = ((_ICheckedoutInfoDlgEvents_SinkHelper)(this.m_aEventSinkHelpers[iEventSinkHelperIndex]));
                        // Every sink is unregistered by its own cookie, whatever event it serves.
                        this.m_ConnectionPoint.Unadvise(oSinkHelper.m_dwCookie);
                    }
                    // Released once all sinks are unadvised; the next add will reconnect.
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                    this.m_ConnectionPoint = null;
                    this.m_aEventSinkHelpers = null;
                }
            }
            finally {
                if (_calllockheld) {
                    System.Threading.Monitor.Exit(this);
                }
            }
            // Then keeps the finalizer from running when the object is collected.
            System.GC.SuppressFinalize(this);
        }
    }
    
    /// <summary>
    /// The sink for edit-profile dialog events, implementing OK, cancel, init-dialog and change.
    /// Each method forwards to its delegate field only when that field is set, and the cookie field
    /// holds the registration value used to unadvise it. The attributes expose it to COM only
    /// through its interface and hide it in type libraries.
    /// </summary>
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    public sealed class _IEditProfileDlgEvents_SinkHelper : _IEditProfileDlgEvents {
        
        // Fields
        public _IEditProfileDlgEvents_OnOKEventHandler m_OnOKDelegate;
        /// <summary>
        /// Only the delegate field matching the event a sink was created for is expected to be
        /// non-null.
        /// </summary>
        public _IEditProfileDlgEvents_OnCancelEventHandler m_OnCancelDelegate;
        public _IEditProfileDlgEvents_OnInitDialogEventHandler m_OnInitDialogDelegate;
        public _IEditProfileDlgEvents_OnChangeEventHandler m_OnChangeDelegate;
        /// <summary>
        /// The value used to unadvise this sink; it is 0 until it is assigned.
        /// </summary>
        public int m_dwCookie;
        
        /// <summary>
        /// Forwards the OK notification if a handler is set; otherwise it is a no-op.
        /// </summary>
        public void OnOK(object sender) {
            if ((this.m_OnOKDelegate != null)) {
                this.m_OnOKDelegate(sender);
                return;
            }
        }
        
        /// <summary>
        /// Calls the cancel handler when one is present.
        /// </summary>
        public void OnCancel(object sender) {
            if ((this.m_OnCancelDelegate != null)) {
                this.m_OnCancelDelegate(sender);
                return;
            }
        }
        
        /// <summary>
        /// Forwards init-dialog only when its delegate is set.
        /// </summary>
        public void OnInitDialog(object sender) {
            if ((this.m_OnInitDialogDelegate != null)) {
                this.m_OnInitDialogDelegate(sender);
                return;
            }
        }
        
        /// <summary>
        /// Passes the sender and attribute identifier unchanged to the change handler, when there
        /// is one.
        /// </summary>
        public void OnChange(object sender, IManage.AttributeID Attr) {
            if ((this.m_OnChangeDelegate != null)) {
                this.m_OnChangeDelegate(sender, Attr);
                return;
            }
        }
        
        /// <summary>
        /// Only this assembly can create it; it starts with cookie 0 and all four delegates null.
        /// </summary>
        internal _IEditProfileDlgEvents_SinkHelper() {
            this.m_dwCookie = 0;
            this.m_OnOKDelegate = null;
            this.m_OnCancelDelegate = null;
            this.m_OnInitDialogDelegate = null;
            this.m_OnChangeDelegate = null;
        }
    }
}
