/*
 * Connects COM connection-point events from dialog and open-command objects to .NET delegates.
 * Each event provider wraps an object cast to IConnectionPointContainer. On the first subscription
 * it looks up the connection point for one event interface and starts a list of sink helpers.
 * Every subscribed handler gets its own sink, advised separately with its own cookie; each sink
 * forwards only to the single delegate it was given. Removing the last handler, or calling
 * Dispose, unadvises the sinks and releases the connection point, and a later subscription looks
 * it up again. All subscription changes on a provider run under a lock on the provider itself.
 */
namespace LanbeTor {
    using System;
    using System.Runtime.InteropServices;
    using System.Collections;
    
    
    internal sealed partial class _ISynchronizeDlgEvents_EventProvider : _ISynchronizeDlgEvents_Event, System.IDisposable {
        
        /// <summary>
        /// Container object passed to the constructor, kept for the provider's whole life so Init
        /// can look up the connection point again after it has been released.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Sinks currently advised, one per subscribed handler whatever its event. It is null
        /// before the first subscription and null again after the last removal or after Dispose.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Null means not connected; every add accessor tests this field to decide whether Init
        /// must run first.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        
        /// <summary>
        /// Called only from add accessors, with the lock held and the connection point null. It
        /// replaces both the connection point and the list, so calling it while sinks are advised
        /// would lose their cookies.
        /// </summary>
        private void Init() {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint pCP = null;
            // Interface ID of the event interface, built from its 16 raw bytes.
            // FindConnectionPoint matches on this value, so it must equal the IID the COM object
            // publishes.
            System.Guid IID_ISynchronizeDlgEvents = new System.Guid(new byte[] {86, 151, 106, 200, 153, 
                        4, 211, 17, 173, 42, 0, 192, 79, 104, 3, 208});
            // If the container does not support this IID, the COM call fails and the exception
            // propagates with m_ConnectionPoint still null, so the next subscription tries the
            // lookup again.
            this.m_ConnectionPointContainer.FindConnectionPoint(ref IID_ISynchronizeDlgEvents, out pCP);
            this.m_ConnectionPoint = pCP;
            // A fresh list on every Init, so helpers from an earlier connection never carry over
            // into a new one.
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
        
        /// <summary>
        /// Each add makes a new sink and a separate Advise, so subscribing the same handler twice
        /// gives two sinks, two cookies and two calls per event. Example: OnOK with handlers A and
        /// B, then OnCancel with C, leaves three sinks in the list. When OnOK fires, all three
        /// sinks receive it: A and B run, and C's sink finds its OnOK delegate null and does
        /// nothing.
        /// </summary>
        public event _ISynchronizeDlgEvents_OnOKEventHandler OnOK { add {
            // Locking on the instance serializes adds, removes and Dispose, so the list and the
            // connection point never change halfway under two threads.
            lock (this) {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _ISynchronizeDlgEvents_SinkHelper helper = new _ISynchronizeDlgEvents_SinkHelper();
                int cookie = 0;
                // Advise hands the sink to the COM source and returns the cookie that identifies
                // this registration for a later Unadvise.
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // The delegate is assigned after Advise, so a call the source makes on this sink
                // before this line finds the field null and is dropped.
                helper.m_OnOKDelegate = value;
                // Remove and Dispose find the cookie through this entry; a sink left out of the
                // list could never be unadvised.
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        // Removes at most one subscription per call: the first sink, in subscription order, whose
        // OnOK delegate equals the handler passed in. Equals compares target and method, so a
        // handler kept in a variable matches. A newly created lambda with the same body usually
        // does not. An unmatched handler, or a provider that never had subscribers, leaves
        // everything unchanged.
        remove {
            lock (this) {
                if ((this.m_aEventSinkHelpers != null)) {
                    // Count before removal, used both as the loop bound and for the teardown test
                    // below.
                    int cnt = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < cnt); index = (index + 1)) {
                        _ISynchronizeDlgEvents_SinkHelper helper = ((_ISynchronizeDlgEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((helper.m_OnOKDelegate != null) 
                                    && helper.m_OnOKDelegate.Equals(value))) {
                            // The loop breaks right after RemoveAt, so the shifted indices are
                            // never read and the stale cnt never indexes past the end.
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            // cnt <= 1 means the list held only this sink. Example: with two
                            // sinks, removing one sees cnt 2 and the connection stays. Removing
                            // the other sees cnt 1, so the connection point is released and both
                            // fields are nulled, and the next add runs Init again.
                            if ((cnt <= 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        } }
        
        /// <summary>
        /// Follows the OnOK pattern but fills the sink's OnCancel slot. All events share one list,
        /// so removing the last cancel handler while OK handlers remain keeps the connection open.
        /// </summary>
        public event _ISynchronizeDlgEvents_OnCancelEventHandler OnCancel { add {
            lock (this) {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _ISynchronizeDlgEvents_SinkHelper helper = new _ISynchronizeDlgEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_OnCancelDelegate = value;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        remove {
            lock (this) {
                if ((this.m_aEventSinkHelpers != null)) {
                    int cnt = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < cnt); index = (index + 1)) {
                        _ISynchronizeDlgEvents_SinkHelper helper = ((_ISynchronizeDlgEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        // Only sinks made by the OnCancel add accessor have this delegate set, so
                        // sinks for other events are skipped even when they hold the same handler
                        // object.
                        if (((helper.m_OnCancelDelegate != null) 
                                    && helper.m_OnCancelDelegate.Equals(value))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if ((cnt <= 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        } }
        
        /// <summary>
        /// OnInitDialog sinks join the same list and connection point as the OK and Cancel sinks.
        /// </summary>
        public event _ISynchronizeDlgEvents_OnInitDialogEventHandler OnInitDialog { add {
            lock (this) {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _ISynchronizeDlgEvents_SinkHelper helper = new _ISynchronizeDlgEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_OnInitDialogDelegate = value;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        remove {
            lock (this) {
                if ((this.m_aEventSinkHelpers != null)) {
                    int cnt = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < cnt); index = (index + 1)) {
                        _ISynchronizeDlgEvents_SinkHelper helper = ((_ISynchronizeDlgEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((helper.m_OnInitDialogDelegate != null) 
                                    && helper.m_OnInitDialogDelegate.Equals(value))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            // Teardown depends on the total sink count across all three events,
                            // not on how many OnInitDialog handlers were subscribed.
                            if ((cnt <= 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        } }
        
        /// <summary>
        /// The cast throws InvalidCastException if the object is not a COM connection-point
        /// container. No connection is made until the first handler is added.
        /// </summary>
        public _ISynchronizeDlgEvents_EventProvider(System.Object pContainer) {
            this.m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(pContainer));
        }
        
        /// <summary>
        /// A second call finds the connection point null and only runs SuppressFinalize. Adding a
        /// handler after Dispose reconnects through Init, because the container reference is still
        /// held.
        /// </summary>
        public void Dispose() {
            // Unadvises the sinks still subscribed and releases the connection point.
            lock (this) {
                if ((this.m_ConnectionPoint != null)) {
                    // The list is non-null whenever the connection point is non-null: Init sets
                    // both, and every teardown clears both together.
                    int cnt = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < cnt); index = (index + 1)) {
                        _ISynchronizeDlgEvents_SinkHelper helper = ((_ISynchronizeDlgEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        // Each cookie is unadvised in turn. The list is not trimmed inside the
                        // loop because it is dropped right afterwards.
                        this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                    }
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                    this.m_ConnectionPoint = null;
                    this.m_aEventSinkHelpers = null;
                }
            }
            // Once cleanup has run, the garbage collector is kept from running the finalizer.
            System.GC.SuppressFinalize(this);
        }
    }
    
    /// <summary>
    /// Class HistoryDlgEvents_SinkHelper. 
    /// </summary>
    [ClassInterfaceAttribute(ClassInterfaceType.None)]
    [TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    public sealed class _IHistoryDlgEvents_SinkHelper : _IHistoryDlgEvents {
        
        /// <summary>
        /// The provider sets at most one of the three delegate fields on each sink and leaves the
        /// other two null.
        /// </summary>
        public _IHistoryDlgEvents_OnOKEventHandler m_OnOKDelegate;
        
        public _IHistoryDlgEvents_OnCancelEventHandler m_OnCancelDelegate;
        
        public _IHistoryDlgEvents_OnInitDialogEventHandler m_OnInitDialogDelegate;
        
        /// <summary>
        /// Cookie returned by Advise, zero until the provider stores it; remove and Dispose pass it
        /// to Unadvise.
        /// </summary>
        public int m_dwCookie;
        
        /// <summary>
        /// Called by the COM source; passes the window argument unchanged to the OnOK handler, or
        /// does nothing when this sink was made for another event.
        /// </summary>
        public void OnOK(object hwnd) {
            if ((m_OnOKDelegate != null)) {
                m_OnOKDelegate(hwnd);
            }
        }
        
        /// <summary>
        /// Forwards only when this sink was created for a cancel subscription; otherwise the call
        /// is ignored.
        /// </summary>
        public void OnCancel(object hwnd) {
            if ((m_OnCancelDelegate != null)) {
                m_OnCancelDelegate(hwnd);
            }
        }
        
        public void OnInitDialog(object hwnd) {
            if ((m_OnInitDialogDelegate != null)) {
                m_OnInitDialogDelegate(hwnd);
            }
        }
        
        /// <summary>
        /// Internal, so only this assembly creates sinks. Every delegate starts null, so a new sink
        /// answers no event until the provider assigns one.
        /// </summary>
        internal _IHistoryDlgEvents_SinkHelper() {
            m_dwCookie = 0;
            m_OnOKDelegate = null;
            m_OnCancelDelegate = null;
            m_OnInitDialogDelegate = null;
        }
    }
    
    internal sealed partial class _IHistoryDlgEvents_EventProvider : _IHistoryDlgEvents_Event, System.IDisposable {
        
        /// <summary>
        /// Source of every connection-point lookup for the history dialog events; Init may query it
        /// more than once over the provider's life.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        private System.Collections.ArrayList m_aEventSinkHelpers;
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        
        /// <summary>
        /// Same lazy setup as the other providers, keyed by the history-dialog event IID and run
        /// again after each full teardown.
        /// </summary>
        private void Init() {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint pCP = null;
            System.Guid IID_IHistoryDlgEvents = new System.Guid(new byte[] {233, 89, 29, 139, 20, 79, 210, 
                        17, 166, 225, 0, 96, 8, 58, 148, 45});
            this.m_ConnectionPointContainer.FindConnectionPoint(ref IID_IHistoryDlgEvents, out pCP);
            this.m_ConnectionPoint = pCP;
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
        
        /// <summary>
        /// Every OnOK subscription advises its own _IHistoryDlgEvents_SinkHelper, so the dialog
        /// reaches each handler through a separate COM registration.
        /// </summary>
        public event _IHistoryDlgEvents_OnOKEventHandler OnOK { add {
            lock (this) {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _IHistoryDlgEvents_SinkHelper helper = new _IHistoryDlgEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_OnOKDelegate = value;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        // Matches by delegate equality in the OnOK slot only. A handler subscribed twice needs two
        // removes, and each one takes the earliest remaining matching sink.
        remove {
            lock (this) {
                if ((this.m_aEventSinkHelpers != null)) {
                    int cnt = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < cnt); index = (index + 1)) {
                        _IHistoryDlgEvents_SinkHelper helper = ((_IHistoryDlgEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((helper.m_OnOKDelegate != null) 
                                    && helper.m_OnOKDelegate.Equals(value))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            // Example: OK, Cancel and InitDialog each subscribed once gives three
                            // sinks. Removing the Cancel handler sees cnt 3 and keeps the
                            // connection; only a removal that starts from a one-sink list releases
                            // it.
                            if ((cnt <= 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        } }
        
        /// <summary>
        /// A new sink with only its OnCancel delegate set; it counts toward the shared total that
        /// decides teardown.
        /// </summary>
        public event _IHistoryDlgEvents_OnCancelEventHandler OnCancel { add {
            lock (this) {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _IHistoryDlgEvents_SinkHelper helper = new _IHistoryDlgEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_OnCancelDelegate = value;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        remove {
            lock (this) {
                if ((this.m_aEventSinkHelpers != null)) {
                    int cnt = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < cnt); index = (index + 1)) {
                        _IHistoryDlgEvents_SinkHelper helper = ((_IHistoryDlgEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        // A null check comes first because sinks made for OK or InitDialog leave
                        // this field null.
                        if (((helper.m_OnCancelDelegate != null) 
                                    && helper.m_OnCancelDelegate.Equals(value))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if ((cnt <= 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        } }
        
        /// <summary>
        /// Same add sequence: connect lazily, advise a new sink, record its cookie, then attach the
        /// handler.
        /// </summary>
        public event _IHistoryDlgEvents_OnInitDialogEventHandler OnInitDialog { add {
            lock (this) {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _IHistoryDlgEvents_SinkHelper helper = new _IHistoryDlgEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_OnInitDialogDelegate = value;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        // Scans the whole shared list but matches only sinks whose InitDialog delegate equals the
        // handler.
        remove {
            lock (this) {
                if ((this.m_aEventSinkHelpers != null)) {
                    int cnt = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < cnt); index = (index + 1)) {
                        _IHistoryDlgEvents_SinkHelper helper = ((_IHistoryDlgEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((helper.m_OnInitDialogDelegate != null) 
                                    && helper.m_OnInitDialogDelegate.Equals(value))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if ((cnt <= 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        } }
        
        /// <summary>
        /// Only stores the cast container; nothing is advised until the first handler is added.
        /// </summary>
        public _IHistoryDlgEvents_EventProvider(System.Object pContainer) {
            this.m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(pContainer));
        }
        
        /// <summary>
        /// Unadvises every sink still listed, whatever its event, then releases the connection
        /// point and nulls both fields.
        /// </summary>
        public void Dispose() {
            lock (this) {
                if ((this.m_ConnectionPoint != null)) {
                    int cnt = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < cnt); index = (index + 1)) {
                        _IHistoryDlgEvents_SinkHelper helper = ((_IHistoryDlgEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                    }
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                    this.m_ConnectionPoint = null;
                    this.m_aEventSinkHelpers = null;
                }
            }
            // Runs even when nothing was connected, so Dispose always ends by suppressing
            // finalization.
            System.GC.SuppressFinalize(this);
        }
    }
    
    /// <summary>
    /// Class UsrGrpSecurityDlgEvents_SinkHelper. 
    /// </summary>
    [ClassInterfaceAttribute(ClassInterfaceType.None)]
    [TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    public sealed class _IUsrGrpSecurityDlgEvents_SinkHelper : _IUsrGrpSecurityDlgEvents {
        
        /// <summary>
        /// One of three handler slots; a sink made by the provider carries exactly one non-null
        /// slot.
        /// </summary>
        public _IUsrGrpSecurityDlgEvents_OnOKEventHandler m_OnOKDelegate;
        
        public _IUsrGrpSecurityDlgEvents_OnCancelEventHandler m_OnCancelDelegate;
        
        public _IUsrGrpSecurityDlgEvents_OnInitDialogEventHandler m_OnInitDialogDelegate;
        
        /// <summary>
        /// Registration cookie for this sink, stored right after Advise and read again only to
        /// unadvise it.
        /// </summary>
        public int m_dwCookie;
        
        /// <summary>
        /// The COM source calls this on every advised sink; only the sink whose OnOK slot is set
        /// passes the window argument on.
        /// </summary>
        public void OnOK(object hwnd) {
            if ((m_OnOKDelegate != null)) {
                m_OnOKDelegate(hwnd);
            }
        }
        
        public void OnCancel(object hwnd) {
            if ((m_OnCancelDelegate != null)) {
                m_OnCancelDelegate(hwnd);
            }
        }
        
        /// <summary>
        /// Sinks created for OK or Cancel subscriptions receive this call too and drop it because
        /// their slot is null.
        /// </summary>
        public void OnInitDialog(object hwnd) {
            if ((m_OnInitDialogDelegate != null)) {
                m_OnInitDialogDelegate(hwnd);
            }
        }
        
        /// <summary>
        /// Starts unadvised with no handlers; the provider fills the cookie and one delegate after
        /// Advise.
        /// </summary>
        internal _IUsrGrpSecurityDlgEvents_SinkHelper() {
            m_dwCookie = 0;
            m_OnOKDelegate = null;
            m_OnCancelDelegate = null;
            m_OnInitDialogDelegate = null;
        }
    }
    
    internal sealed partial class _IUsrGrpSecurityDlgEvents_EventProvider : _IUsrGrpSecurityDlgEvents_Event, System.IDisposable {
        
        /// <summary>
        /// Container for the user-group security dialog events, cast once in the constructor and
        /// reused by every Init.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        private System.Collections.ArrayList m_aEventSinkHelpers;
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        
        /// <summary>
        /// Lazily finds the connection point for this event IID and starts an empty sink list;
        /// called only while the connection point is null.
        /// </summary>
        private void Init() {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint pCP = null;
            // Raw 16-byte interface ID that FindConnectionPoint must match for the user-group
            // security dialog events.
            System.Guid IID_IUsrGrpSecurityDlgEvents = new System.Guid(new byte[] {251, 214, 236, 90, 229, 
                        127, 210, 17, 166, 228, 0, 96, 8, 58, 148, 45});
            this.m_ConnectionPointContainer.FindConnectionPoint(ref IID_IUsrGrpSecurityDlgEvents, out pCP);
            this.m_ConnectionPoint = pCP;
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
        
        /// <summary>
        /// Connects on first use, then advises a dedicated sink holding this OnOK handler and keeps
        /// it for later removal.
        /// </summary>
        public event _IUsrGrpSecurityDlgEvents_OnOKEventHandler OnOK { add {
            lock (this) {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _IUsrGrpSecurityDlgEvents_SinkHelper helper = new _IUsrGrpSecurityDlgEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_OnOKDelegate = value;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        // Removes the earliest sink whose OnOK delegate equals the handler and unadvises its
        // cookie; nothing changes when no sink matches.
        remove {
            lock (this) {
                if ((this.m_aEventSinkHelpers != null)) {
                    int cnt = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < cnt); index = (index + 1)) {
                        _IUsrGrpSecurityDlgEvents_SinkHelper helper = ((_IUsrGrpSecurityDlgEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((helper.m_OnOKDelegate != null) 
                                    && helper.m_OnOKDelegate.Equals(value))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            // Releases the COM connection point only when the removed sink was the
                            // last of any event in the list.
                            if ((cnt <= 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        } }
        
        /// <summary>
        /// Cancel subscriptions share the OK and InitDialog list, so one connection point serves
        /// all three events.
        /// </summary>
        public event _IUsrGrpSecurityDlgEvents_OnCancelEventHandler OnCancel { add {
            lock (this) {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _IUsrGrpSecurityDlgEvents_SinkHelper helper = new _IUsrGrpSecurityDlgEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_OnCancelDelegate = value;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        remove {
            lock (this) {
                if ((this.m_aEventSinkHelpers != null)) {
                    int cnt = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < cnt); index = (index + 1)) {
                        _IUsrGrpSecurityDlgEvents_SinkHelper helper = ((_IUsrGrpSecurityDlgEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((helper.m_OnCancelDelegate != null) 
                                    && helper.m_OnCancelDelegate.Equals(value))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if ((cnt <= 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        } }
        
        /// <summary>
        /// Each InitDialog subscription adds one more sink and one more registration on the same
        /// connection point.
        /// </summary>
        public event _IUsrGrpSecurityDlgEvents_OnInitDialogEventHandler OnInitDialog { add {
            lock (this) {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _IUsrGrpSecurityDlgEvents_SinkHelper helper = new _IUsrGrpSecurityDlgEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_OnInitDialogDelegate = value;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        // The list may already be null if the provider never connected or was torn down, in which
        // case nothing is done.
        remove {
            lock (this) {
                if ((this.m_aEventSinkHelpers != null)) {
                    int cnt = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < cnt); index = (index + 1)) {
                        _IUsrGrpSecurityDlgEvents_SinkHelper helper = ((_IUsrGrpSecurityDlgEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((helper.m_OnInitDialogDelegate != null) 
                                    && helper.m_OnInitDialogDelegate.Equals(value))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if ((cnt <= 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        } }
        
        /// <summary>
        /// Throws InvalidCastException right away when the object does not implement
        /// IConnectionPointContainer.
        /// </summary>
        public _IUsrGrpSecurityDlgEvents_EventProvider(System.Object pContainer) {
            this.m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(pContainer));
        }
        
        /// <summary>
        /// Tears down all remaining registrations at once instead of one handler at a time. Later
        /// adds reconnect through Init.
        /// </summary>
        public void Dispose() {
            lock (this) {
                if ((this.m_ConnectionPoint != null)) {
                    int cnt = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < cnt); index = (index + 1)) {
                        _IUsrGrpSecurityDlgEvents_SinkHelper helper = ((_IUsrGrpSecurityDlgEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                    }
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                    this.m_ConnectionPoint = null;
                    this.m_aEventSinkHelpers = null;
                }
            }
            // Called after the lock is released, whether or not anything was connected.
            System.GC.SuppressFinalize(this);
        }
    }
    
    /// <summary>
    /// Class OpenCommandEvents_SinkHelper. 
    /// </summary>
    [ClassInterfaceAttribute(ClassInterfaceType.None)]
    [TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    public sealed class _IOpenCommandEvents_SinkHelper : _IOpenCommandEvents {
        
        /// <summary>
        /// Four handler slots, one per command event; each sink forwards only the slot that was set
        /// on it.
        /// </summary>
        public _IOpenCommandEvents_PreOnOKEventHandler m_PreOnOKDelegate;
        
        public _IOpenCommandEvents_PostOnOKEventHandler m_PostOnOKDelegate;
        
        public _IOpenCommandEvents_OnCancelEventHandler m_OnCancelDelegate;
        
        public _IOpenCommandEvents_DocumentBeforeOpenEventHandler m_DocumentBeforeOpenDelegate;
        
        /// <summary>
        /// Cookie for this sink's registration; stays zero until set after Advise.
        /// </summary>
        public int m_dwCookie;
        
        /// <summary>
        /// Forwards the window argument to the pre-OK handler only when one is attached.
        /// </summary>
        public void PreOnOK(object hwnd) {
            if ((m_PreOnOKDelegate != null)) {
                m_PreOnOKDelegate(hwnd);
            }
        }
        
        /// <summary>
        /// Forwards the window argument to the post-OK handler; with no handler attached the call
        /// is ignored.
        /// </summary>
        public void PostOnOK(object hwnd) {
            if ((m_PostOnOKDelegate != null)) {
                m_PostOnOKDelegate(hwnd);
            }
        }
        
        public void OnCancel(object hwnd) {
            if ((m_OnCancelDelegate != null)) {
                m_OnCancelDelegate(hwnd);
            }
        }
        
        /// <summary>
        /// Unlike the other callbacks, this one receives the document object and passes it on
        /// unchanged.
        /// </summary>
        public void DocumentBeforeOpen(object Doc) {
            if ((m_DocumentBeforeOpenDelegate != null)) {
                m_DocumentBeforeOpenDelegate(Doc);
            }
        }
        
        /// <summary>
        /// Internal constructor that leaves the cookie at zero and all four delegates null until
        /// they are assigned.
        /// </summary>
        internal _IOpenCommandEvents_SinkHelper() {
            m_dwCookie = 0;
            m_PreOnOKDelegate = null;
            m_PostOnOKDelegate = null;
            m_OnCancelDelegate = null;
            m_DocumentBeforeOpenDelegate = null;
        }
    }
}
