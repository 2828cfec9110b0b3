/*
 * Lets .NET code subscribe to the OnOK, OnInitDialog and OnCancel events of three COM dialog event
 * sources by turning each event add and remove into connection-point calls. Each interface is tied
 * by ComEventInterfaceAttribute to its COM source interface and to a provider class, which the
 * runtime uses when handlers are attached on a COM object that exposes those events. A provider
 * wraps the object's IConnectionPointContainer and looks up the connection point lazily on the
 * first add. For every handler added, it creates a sink helper, advises it, and keeps the helper
 * with its cookie in a list. Removing the last handler, or calling Dispose, unadvises and releases
 * the connection point, so a later add starts over with a fresh lookup.
 */
#pragma warning disable 1591

namespace IIntegrationDlg {
    /// <summary>
    /// Presents the _IDocListDlgEvents source as three .NET events; the attribute names
    /// _IDocListDlgEvents as the COM source interface and _IDocListDlgEvents_EventProvider as the
    /// class whose add and remove accessors do the work.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    [System.Runtime.InteropServices.ComEventInterfaceAttribute(typeof(_IDocListDlgEvents), typeof(_IDocListDlgEvents_EventProvider))]
    public interface _IDocListDlgEvents_Event {

        event _IDocListDlgEvents_OnOKEventHandler OnOK;
        
        event _IDocListDlgEvents_OnInitDialogEventHandler OnInitDialog;
        
        event _IDocListDlgEvents_OnCancelEventHandler OnCancel;
    }
    
    /// <summary>
    /// Same pattern as the interface above, for the _IOrganizeFavoritesDlgEvents source, with its
    /// own delegate types and its own provider class.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    [System.Runtime.InteropServices.ComEventInterfaceAttribute(typeof(_IOrganizeFavoritesDlgEvents), typeof(_IOrganizeFavoritesDlgEvents_EventProvider))]
    public interface _IOrganizeFavoritesDlgEvents_Event {

        event _IOrganizeFavoritesDlgEvents_OnOKEventHandler OnOK;
        
        event _IOrganizeFavoritesDlgEvents_OnInitDialogEventHandler OnInitDialog;
        
        event _IOrganizeFavoritesDlgEvents_OnCancelEventHandler OnCancel;
    }
    
    /// <summary>
    /// Same pattern again for the _ISaveEmailDlgEvents source; each of the three interfaces has its
    /// own handler delegate types, so a handler for one source's OnOK does not type-check against
    /// another's.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    [System.Runtime.InteropServices.ComEventInterfaceAttribute(typeof(_ISaveEmailDlgEvents), typeof(_ISaveEmailDlgEvents_EventProvider))]
    public interface _ISaveEmailDlgEvents_Event {

        event _ISaveEmailDlgEvents_OnOKEventHandler OnOK;
        
        event _ISaveEmailDlgEvents_OnInitDialogEventHandler OnInitDialog;
        
        event _ISaveEmailDlgEvents_OnCancelEventHandler OnCancel;
    }

    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    internal sealed partial class _IDocListDlgEvents_EventProvider : _IDocListDlgEvents_Event, System.IDisposable {
        
        /// <summary>
        /// Set once by the constructor and never cleared; Init asks it for the connection point
        /// each time the provider starts from the unconnected state.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        
        /// <summary>
        /// One sink helper per attached handler of any of the three events, in the order added;
        /// null before the first add and again after the last remove or Dispose.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Null means unconnected: every add accessor calls Init when it is null, and Dispose skips
        /// all work when it is null.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        /// <summary>
        /// Called only from the add accessors while m_ConnectionPoint is null, so the lookup
        /// happens on the first subscription and again after the provider has been emptied.
        /// </summary>
        private void Init() {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint pConnectionPoint = null;
            System.Guid IID__IDocListDlgEvents = new System.Guid(new byte[] {7,44,210,242,208,10,214,17,187,161,0,192,79,97,13,122});
            // The container answers for the source interface whose IID is built just above; the
            // ref parameter is required by the interop signature of FindConnectionPoint.
            m_ConnectionPointContainer.FindConnectionPoint(ref IID__IDocListDlgEvents, out pConnectionPoint);
            this.m_ConnectionPoint = pConnectionPoint;
            // The list is created here rather than in the constructor because the remove and
            // Dispose paths set it back to null when they release the connection point.
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
        
        /// <summary>
        /// Each add creates its own sink helper and its own Advise cookie, even for a delegate
        /// already added; two adds of one delegate give two helpers, and one remove takes out only
        /// the first.
        /// </summary>
        public event _IDocListDlgEvents_OnOKEventHandler OnOK {
            add {
                // All add, remove and Dispose work on one provider is serialized on the provider
                // instance itself.
                lock (this) {
                    if (this.m_ConnectionPoint == null) {
                        // Lazy connect; after the last handler has been removed, this runs again
                        // and fetches a new connection point.
                        this.Init();
                    }
                    _IDocListDlgEvents_SinkHelper _SinkHelper = new _IDocListDlgEvents_SinkHelper();
                    int dwCookie = 0;
                    // Advise registers the helper with the COM source and returns the cookie that
                    // Unadvise needs later to cut exactly this connection.
                    this.m_ConnectionPoint.Advise(_SinkHelper, out dwCookie);
                    _SinkHelper.m_dwCookie = dwCookie;
                    // This accessor sets only the OnOK delegate on the helper, which is how the
                    // OnOK remove path later recognizes helpers that belong to it.
                    _SinkHelper.m_OnOKDelegate = value;
                    // List order decides which of several equal delegates the remove loop finds
                    // first.
                    this.m_aEventSinkHelpers.Add(_SinkHelper);
                }
            }
            // Scans from the front for the first helper whose OnOK delegate equals value,
            // unadvises it and drops it; a null list, an empty list or no match leaves everything
            // unchanged.
            remove {
                lock (this) {
                    if ((this.m_aEventSinkHelpers != null)) {
                        // helperCount is read before RemoveAt, so helperCount == 1 below means the
                        // list has just become empty.
                        int helperCount = this.m_aEventSinkHelpers.Count;
                        int index = 0;
                        if ((0 < helperCount)) {
                            do {
                                _IDocListDlgEvents_SinkHelper _SinkHelper = ((_IDocListDlgEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                                // The null check skips helpers that carry no OnOK delegate, such
                                // as those added through OnCancel or OnInitDialog; delegate Equals
                                // compares target and method, so a new delegate for the same
                                // method on the same object still matches.
                                if (((_SinkHelper.m_OnOKDelegate != null) 
                                            && _SinkHelper.m_OnOKDelegate.Equals(value))) {
                                    // RemoveAt shifts later helpers down one place; the loop
                                    // breaks right after, so the shifted indexes are never read.
                                    this.m_aEventSinkHelpers.RemoveAt(index);
                                    this.m_ConnectionPoint.Unadvise(_SinkHelper.m_dwCookie);
                                    // Example: three handlers give three helpers; removing one
                                    // leaves two and keeps the connection. When only one is left
                                    // and removed, helperCount is 1, so the connection point is
                                    // released, both fields go back to null, and the next add runs
                                    // Init again.
                                    if ((helperCount == 1)) {
                                        System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                        this.m_ConnectionPoint = null;
                                        this.m_aEventSinkHelpers = null;
                                    }
                                    break;
                                }
                                index = (index + 1);
                            } 
                            while ((index < helperCount));
                        }
                    }
                }
            }
        }
        
        /// <summary>
        /// Same subscribe path as OnOK, but the helper carries only the OnCancel delegate; handlers
        /// of all three events share this provider's list and connection point.
        /// </summary>
        public event _IDocListDlgEvents_OnCancelEventHandler OnCancel {
            add {
                lock (this) {
                    if (this.m_ConnectionPoint == null) {
                        this.Init();
                    }
                    _IDocListDlgEvents_SinkHelper _SinkHelper = new _IDocListDlgEvents_SinkHelper();
                    int dwCookie = 0;
                    this.m_ConnectionPoint.Advise(_SinkHelper, out dwCookie);
                    _SinkHelper.m_dwCookie = dwCookie;
                    _SinkHelper.m_OnCancelDelegate = value;
                    this.m_aEventSinkHelpers.Add(_SinkHelper);
                }
            }
            // Matches on m_OnCancelDelegate only, so removing an OnCancel handler never drops a
            // helper that was added for OnOK or OnInitDialog, even if the delegate objects are
            // equal.
            remove {
                lock (this) {
                    if ((this.m_aEventSinkHelpers != null)) {
                        int helperCount = this.m_aEventSinkHelpers.Count;
                        int index = 0;
                        if ((0 < helperCount)) {
                            do {
                                _IDocListDlgEvents_SinkHelper _SinkHelper = ((_IDocListDlgEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                                if (((_SinkHelper.m_OnCancelDelegate != null) 
                                            && _SinkHelper.m_OnCancelDelegate.Equals(value))) {
                                    this.m_aEventSinkHelpers.RemoveAt(index);
                                    this.m_ConnectionPoint.Unadvise(_SinkHelper.m_dwCookie);
                                    // helperCount covers helpers of all three events, so the
                                    // connection point is released only when no handler of any
                                    // event remains.
                                    if ((helperCount == 1)) {
                                        System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                        this.m_ConnectionPoint = null;
                                        this.m_aEventSinkHelpers = null;
                                    }
                                    break;
                                }
                                index = (index + 1);
                            } 
                            while ((index < helperCount));
                        }
                    }
                }
            }
        }
        
        /// <summary>
        /// Each OnInitDialog handler is advised separately; with two OnOK handlers and one
        /// OnInitDialog handler, the COM source holds three connections and the list holds three
        /// cookies.
        /// </summary>
        public event _IDocListDlgEvents_OnInitDialogEventHandler OnInitDialog {
            add {
                lock (this) {
                    if (this.m_ConnectionPoint == null) {
                        this.Init();
                    }
                    _IDocListDlgEvents_SinkHelper _SinkHelper = new _IDocListDlgEvents_SinkHelper();
                    int dwCookie = 0;
                    this.m_ConnectionPoint.Advise(_SinkHelper, out dwCookie);
                    _SinkHelper.m_dwCookie = dwCookie;
                    _SinkHelper.m_OnInitDialogDelegate = value;
                    this.m_aEventSinkHelpers.Add(_SinkHelper);
                }
            }
            remove {
                lock (this) {
                    if ((this.m_aEventSinkHelpers != null)) {
                        int helperCount = this.m_aEventSinkHelpers.Count;
                        int index = 0;
                        if ((0 < helperCount)) {
                            do {
                                _IDocListDlgEvents_SinkHelper _SinkHelper = ((_IDocListDlgEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                                // Only helpers created by this accessor carry an OnInitDialog
                                // delegate, so the search effectively walks past the OnOK and
                                // OnCancel helpers.
                                if (((_SinkHelper.m_OnInitDialogDelegate != null) 
                                            && _SinkHelper.m_OnInitDialogDelegate.Equals(value))) {
                                    this.m_aEventSinkHelpers.RemoveAt(index);
                                    this.m_ConnectionPoint.Unadvise(_SinkHelper.m_dwCookie);
                                    // When the emptied list is dropped, the connection point is
                                    // released and set to null, so a later add starts from the
                                    // same unconnected state as a new provider.
                                    if ((helperCount == 1)) {
                                        System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                        this.m_ConnectionPoint = null;
                                        this.m_aEventSinkHelpers = null;
                                    }
                                    break;
                                }
                                index = (index + 1);
                            } 
                            while ((index < helperCount));
                        }
                    }
                }
            }
        }
        
        /// <summary>
        /// Only stores the container and makes no connection; the cast fails with
        /// InvalidCastException if the object does not implement IConnectionPointContainer.
        /// </summary>
        public _IDocListDlgEvents_EventProvider(object container) {
            this.m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(container));
        }
        
        [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public void Dispose() {
            lock (this) {
                if ((this.m_ConnectionPoint != null)) {
                    // The list is walked in place without removing entries, because it is
                    // discarded as a whole afterwards.
                    int helperCount = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < helperCount)) {
                        do {
                            _IDocListDlgEvents_SinkHelper _SinkHelper = ((_IDocListDlgEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                            this.m_ConnectionPoint.Unadvise(_SinkHelper.m_dwCookie);
                            index = (index + 1);
                        } 
                        while ((index < helperCount));
                    }
                    // Released only after all Unadvise calls, which still go through this
                    // connection point.
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                    this.m_ConnectionPoint = null;
                    this.m_aEventSinkHelpers = null;
                }
            }
            // Runs outside the lock and whether or not anything was connected.
            System.GC.SuppressFinalize(this);
        }
    }

    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    internal sealed partial class _IOrganizeFavoritesDlgEvents_EventProvider : _IOrganizeFavoritesDlgEvents_Event, System.IDisposable {
        
        /// <summary>
        /// Fixed for the provider's lifetime; it is the object the runtime passed when the first
        /// handler was attached to a _IOrganizeFavoritesDlgEvents source.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        
        /// <summary>
        /// Shared by OnOK, OnCancel and OnInitDialog subscriptions; it exists only between Init and
        /// the release of the connection point.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        /// <summary>
        /// Reconnects from scratch: a fresh connection point and an empty list, reached only when
        /// m_ConnectionPoint is null at the start of an add.
        /// </summary>
        private void Init() {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint pConnectionPoint = null;
            System.Guid IID__IOrganizeFavoritesDlgEvents = new System.Guid(new byte[] {183,127,111,213,18,253,211,67,137,106,49,153,155,114,123,185});
            // Asks for the connection point of the source interface identified by the Guid above;
            // later calls use the stored reference directly.
            m_ConnectionPointContainer.FindConnectionPoint(ref IID__IOrganizeFavoritesDlgEvents, out pConnectionPoint);
            this.m_ConnectionPoint = pConnectionPoint;
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
        
        /// <summary>
        /// Creating the helper, advising it, then storing cookie and delegate happens under one
        /// lock, so a concurrent remove never sees a half-added entry in the list.
        /// </summary>
        public event _IOrganizeFavoritesDlgEvents_OnOKEventHandler OnOK {
            add {
                lock (this) {
                    if (this.m_ConnectionPoint == null) {
                        this.Init();
                    }
                    _IOrganizeFavoritesDlgEvents_SinkHelper _SinkHelper = new _IOrganizeFavoritesDlgEvents_SinkHelper();
                    int dwCookie = 0;
                    // The cookie returned here is the only handle the provider keeps for this
                    // connection; losing the helper would make it impossible to unadvise.
                    this.m_ConnectionPoint.Advise(_SinkHelper, out dwCookie);
                    _SinkHelper.m_dwCookie = dwCookie;
                    _SinkHelper.m_OnOKDelegate = value;
                    this.m_aEventSinkHelpers.Add(_SinkHelper);
                }
            }
            // First-match removal: if the same OnOK delegate was added twice, each remove call
            // unadvises one of its two connections.
            remove {
                lock (this) {
                    if ((this.m_aEventSinkHelpers != null)) {
                        int helperCount = this.m_aEventSinkHelpers.Count;
                        int index = 0;
                        if ((0 < helperCount)) {
                            do {
                                _IOrganizeFavoritesDlgEvents_SinkHelper _SinkHelper = ((_IOrganizeFavoritesDlgEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                                // Helpers added for the other two events have no OnOK delegate and
                                // are passed over by this test.
                                if (((_SinkHelper.m_OnOKDelegate != null) 
                                            && _SinkHelper.m_OnOKDelegate.Equals(value))) {
                                    this.m_aEventSinkHelpers.RemoveAt(index);
                                    this.m_ConnectionPoint.Unadvise(_SinkHelper.m_dwCookie);
                                    // Example: after adding one OnOK and one OnCancel handler,
                                    // removing the OnOK one sees helperCount 2 and keeps the
                                    // connection; removing the OnCancel one next sees 1 and
                                    // releases it.
                                    if ((helperCount == 1)) {
                                        System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                        this.m_ConnectionPoint = null;
                                        this.m_aEventSinkHelpers = null;
                                    }
                                    break;
                                }
                                index = (index + 1);
                            } 
                            while ((index < helperCount));
                        }
                    }
                }
            }
        }
        
        /// <summary>
        /// Adds a separate connection for each OnCancel handler, with the delegate stored on its
        /// own helper.
        /// </summary>
        public event _IOrganizeFavoritesDlgEvents_OnCancelEventHandler OnCancel {
            add {
                lock (this) {
                    if (this.m_ConnectionPoint == null) {
                        this.Init();
                    }
                    _IOrganizeFavoritesDlgEvents_SinkHelper _SinkHelper = new _IOrganizeFavoritesDlgEvents_SinkHelper();
                    int dwCookie = 0;
                    this.m_ConnectionPoint.Advise(_SinkHelper, out dwCookie);
                    _SinkHelper.m_dwCookie = dwCookie;
                    _SinkHelper.m_OnCancelDelegate = value;
                    this.m_aEventSinkHelpers.Add(_SinkHelper);
                }
            }
            // Nothing happens when the provider is unconnected (list null) or when no helper holds
            // an equal OnCancel delegate.
            remove {
                lock (this) {
                    if ((this.m_aEventSinkHelpers != null)) {
                        int helperCount = this.m_aEventSinkHelpers.Count;
                        int index = 0;
                        if ((0 < helperCount)) {
                            do {
                                _IOrganizeFavoritesDlgEvents_SinkHelper _SinkHelper = ((_IOrganizeFavoritesDlgEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                                if (((_SinkHelper.m_OnCancelDelegate != null) 
                                            && _SinkHelper.m_OnCancelDelegate.Equals(value))) {
                                    this.m_aEventSinkHelpers.RemoveAt(index);
                                    this.m_ConnectionPoint.Unadvise(_SinkHelper.m_dwCookie);
                                    // Releasing here resets the provider fully; the container
                                    // stays, so the next add can look up the connection point
                                    // again.
                                    if ((helperCount == 1)) {
                                        System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                        this.m_ConnectionPoint = null;
                                        this.m_aEventSinkHelpers = null;
                                    }
                                    break;
                                }
                                index = (index + 1);
                            } 
                            while ((index < helperCount));
                        }
                    }
                }
            }
        }
        
        /// <summary>
        /// Same lazy connect and per-handler Advise as the other two events of this source.
        /// </summary>
        public event _IOrganizeFavoritesDlgEvents_OnInitDialogEventHandler OnInitDialog {
            add {
                lock (this) {
                    if (this.m_ConnectionPoint == null) {
                        this.Init();
                    }
                    _IOrganizeFavoritesDlgEvents_SinkHelper _SinkHelper = new _IOrganizeFavoritesDlgEvents_SinkHelper();
                    int dwCookie = 0;
                    this.m_ConnectionPoint.Advise(_SinkHelper, out dwCookie);
                    _SinkHelper.m_dwCookie = dwCookie;
                    _SinkHelper.m_OnInitDialogDelegate = value;
                    this.m_aEventSinkHelpers.Add(_SinkHelper);
                }
            }
            // Walks helpers in list order and stops at the first whose OnInitDialog delegate
            // equals value.
            remove {
                lock (this) {
                    if ((this.m_aEventSinkHelpers != null)) {
                        int helperCount = this.m_aEventSinkHelpers.Count;
                        int index = 0;
                        if ((0 < helperCount)) {
                            do {
                                _IOrganizeFavoritesDlgEvents_SinkHelper _SinkHelper = ((_IOrganizeFavoritesDlgEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                                if (((_SinkHelper.m_OnInitDialogDelegate != null) 
                                            && _SinkHelper.m_OnInitDialogDelegate.Equals(value))) {
                                    this.m_aEventSinkHelpers.RemoveAt(index);
                                    this.m_ConnectionPoint.Unadvise(_SinkHelper.m_dwCookie);
                                    // Only the last remaining helper triggers the release,
                                    // whichever event it was added for.
                                    if ((helperCount == 1)) {
                                        System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                        this.m_ConnectionPoint = null;
                                        this.m_aEventSinkHelpers = null;
                                    }
                                    break;
                                }
                                index = (index + 1);
                            } 
                            while ((index < helperCount));
                        }
                    }
                }
            }
        }
        
        /// <summary>
        /// Takes the COM object that owns the events; the cast to IConnectionPointContainer is the
        /// only check made here.
        /// </summary>
        public _IOrganizeFavoritesDlgEvents_EventProvider(object container) {
            this.m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(container));
        }
        
        /// <summary>
        /// Tears down all connections at once instead of one per remove; the per-helper Unadvise
        /// runs before the single release of the connection point.
        /// </summary>
        [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public void Dispose() {
            lock (this) {
                if ((this.m_ConnectionPoint != null)) {
                    // Cannot be null here, since the list and the connection point are set
                    // together by Init and cleared together afterwards.
                    int helperCount = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < helperCount)) {
                        do {
                            _IOrganizeFavoritesDlgEvents_SinkHelper _SinkHelper = ((_IOrganizeFavoritesDlgEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                            this.m_ConnectionPoint.Unadvise(_SinkHelper.m_dwCookie);
                            index = (index + 1);
                        } 
                        while ((index < helperCount));
                    }
                    // After this, m_ConnectionPoint and m_aEventSinkHelpers are both null, so
                    // later removes find no list and later adds start again through Init.
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                    this.m_ConnectionPoint = null;
                    this.m_aEventSinkHelpers = null;
                }
            }
            // Called even when there was nothing to disconnect.
            System.GC.SuppressFinalize(this);
        }
    }

    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    internal sealed partial class _ISaveEmailDlgEvents_EventProvider : _ISaveEmailDlgEvents_Event, System.IDisposable {
        
        /// <summary>
        /// The container for a _ISaveEmailDlgEvents source, kept so that Init can be repeated after
        /// each full disconnect.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        
        /// <summary>
        /// Each entry is a sink helper holding one cookie and one delegate, for OnOK, OnCancel or
        /// OnInitDialog.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        /// <summary>
        /// Rebuilds both the connection point and the helper list; the list is only ever replaced
        /// here and nulled on release.
        /// </summary>
        private void Init() {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint pConnectionPoint = null;
            System.Guid IID__ISaveEmailDlgEvents = new System.Guid(new byte[] {219,192,89,106,78,161,212,17,185,105,0,192,79,9,61,35});
            // The out value from FindConnectionPoint becomes the provider's connection state for
            // every later Advise and Unadvise.
            m_ConnectionPointContainer.FindConnectionPoint(ref IID__ISaveEmailDlgEvents, out pConnectionPoint);
            this.m_ConnectionPoint = pConnectionPoint;
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
        
        /// <summary>
        /// An OnOK handler becomes one new helper with its own Advise cookie; no check is made for
        /// a delegate already present.
        /// </summary>
        public event _ISaveEmailDlgEvents_OnOKEventHandler OnOK {
            add {
                lock (this) {
                    if (this.m_ConnectionPoint == null) {
                        this.Init();
                    }
                    _ISaveEmailDlgEvents_SinkHelper _SinkHelper = new _ISaveEmailDlgEvents_SinkHelper();
                    int dwCookie = 0;
                    // The helper is advised before its cookie and delegate are stored on it; all
                    // three steps stay inside the lock.
                    this.m_ConnectionPoint.Advise(_SinkHelper, out dwCookie);
                    _SinkHelper.m_dwCookie = dwCookie;
                    _SinkHelper.m_OnOKDelegate = value;
                    this.m_aEventSinkHelpers.Add(_SinkHelper);
                }
            }
            // Removes at most one helper per call: the first one, in list order, whose OnOK
            // delegate equals value.
            remove {
                lock (this) {
                    if ((this.m_aEventSinkHelpers != null)) {
                        int helperCount = this.m_aEventSinkHelpers.Count;
                        int index = 0;
                        if ((0 < helperCount)) {
                            do {
                                _ISaveEmailDlgEvents_SinkHelper _SinkHelper = ((_ISaveEmailDlgEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                                if (((_SinkHelper.m_OnOKDelegate != null) 
                                            && _SinkHelper.m_OnOKDelegate.Equals(value))) {
                                    this.m_aEventSinkHelpers.RemoveAt(index);
                                    this.m_ConnectionPoint.Unadvise(_SinkHelper.m_dwCookie);
                                    // With helperCount taken before the removal, 1 means this was
                                    // the final handler of any event, so the provider drops back
                                    // to the unconnected state.
                                    if ((helperCount == 1)) {
                                        System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                        this.m_ConnectionPoint = null;
                                        this.m_aEventSinkHelpers = null;
                                    }
                                    break;
                                }
                                index = (index + 1);
                            } 
                            while ((index < helperCount));
                        }
                    }
                }
            }
        }
        
        /// <summary>
        /// OnCancel handlers go through the same per-handler Advise and share the list with the
        /// OnOK and OnInitDialog handlers.
        /// </summary>
        public event _ISaveEmailDlgEvents_OnCancelEventHandler OnCancel {
            add {
                lock (this) {
                    if (this.m_ConnectionPoint == null) {
                        this.Init();
                    }
                    _ISaveEmailDlgEvents_SinkHelper _SinkHelper = new _ISaveEmailDlgEvents_SinkHelper();
                    int dwCookie = 0;
                    this.m_ConnectionPoint.Advise(_SinkHelper, out dwCookie);
                    _SinkHelper.m_dwCookie = dwCookie;
                    _SinkHelper.m_OnCancelDelegate = value;
                    this.m_aEventSinkHelpers.Add(_SinkHelper);
                }
            }
            // Only helpers with a non-null, equal OnCancel delegate are candidates; on no match
            // the method leaves the list and connection untouched.
            remove {
                lock (this) {
                    if ((this.m_aEventSinkHelpers != null)) {
                        int helperCount = this.m_aEventSinkHelpers.Count;
                        int index = 0;
                        if ((0 < helperCount)) {
                            do {
                                _ISaveEmailDlgEvents_SinkHelper _SinkHelper = ((_ISaveEmailDlgEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                                if (((_SinkHelper.m_OnCancelDelegate != null) 
                                            && _SinkHelper.m_OnCancelDelegate.Equals(value))) {
                                    this.m_aEventSinkHelpers.RemoveAt(index);
                                    this.m_ConnectionPoint.Unadvise(_SinkHelper.m_dwCookie);
                                    if ((helperCount == 1)) {
                                        System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                        this.m_ConnectionPoint = null;
                                        this.m_aEventSinkHelpers = null;
                                    }
                                    break;
                                }
                                index = (index + 1);
                            } 
                            while ((index < helperCount));
                        }
                    }
                }
            }
        }
        
        /// <summary>
        /// Each OnInitDialog handler adds one connection and one list entry; the connection point
        /// is looked up again if the provider had been emptied.
        /// </summary>
        public event _ISaveEmailDlgEvents_OnInitDialogEventHandler OnInitDialog {
            add {
                lock (this) {
                    if (this.m_ConnectionPoint == null) {
                        this.Init();
                    }
                    _ISaveEmailDlgEvents_SinkHelper _SinkHelper = new _ISaveEmailDlgEvents_SinkHelper();
                    int dwCookie = 0;
                    this.m_ConnectionPoint.Advise(_SinkHelper, out dwCookie);
                    _SinkHelper.m_dwCookie = dwCookie;
                    _SinkHelper.m_OnInitDialogDelegate = value;
                    this.m_aEventSinkHelpers.Add(_SinkHelper);
                }
            }
            // Unadvises by the cookie stored on the matched helper, then drops it; the connection
            // point survives while other helpers remain.
            remove {
                lock (this) {
                    if ((this.m_aEventSinkHelpers != null)) {
                        int helperCount = this.m_aEventSinkHelpers.Count;
                        int index = 0;
                        if ((0 < helperCount)) {
                            do {
                                _ISaveEmailDlgEvents_SinkHelper _SinkHelper = ((_ISaveEmailDlgEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                                if (((_SinkHelper.m_OnInitDialogDelegate != null) 
                                            && _SinkHelper.m_OnInitDialogDelegate.Equals(value))) {
                                    this.m_aEventSinkHelpers.RemoveAt(index);
                                    this.m_ConnectionPoint.Unadvise(_SinkHelper.m_dwCookie);
                                    // Example: with one helper left, RemoveAt empties the list,
                                    // Unadvise cuts the last connection, and the release sets both
                                    // fields to null.
                                    if ((helperCount == 1)) {
                                        System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                        this.m_ConnectionPoint = null;
                                        this.m_aEventSinkHelpers = null;
                                    }
                                    break;
                                }
                                index = (index + 1);
                            } 
                            while ((index < helperCount));
                        }
                    }
                }
            }
        }
        
        /// <summary>
        /// Stores the container only; the lookup of the connection point waits for the first add.
        /// </summary>
        public _ISaveEmailDlgEvents_EventProvider(object container) {
            this.m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(container));
        }
        
        /// <summary>
        /// Unadvises each helper still listed, then releases the connection point once and clears
        /// both fields under the lock; with nothing connected, only SuppressFinalize runs.
        /// </summary>
        [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public void Dispose() {
            lock (this) {
                if ((this.m_ConnectionPoint != null)) {
                    int helperCount = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < helperCount)) {
                        do {
                            _ISaveEmailDlgEvents_SinkHelper _SinkHelper = ((_ISaveEmailDlgEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                            // Cookies are used in list order, and each one cuts the connection
                            // that was made when its helper was added.
                            this.m_ConnectionPoint.Unadvise(_SinkHelper.m_dwCookie);
                            index = (index + 1);
                        } 
                        while ((index < helperCount));
                    }
                    // Release comes after the loop because every Unadvise call above still needs
                    // the connection point.
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                    this.m_ConnectionPoint = null;
                    this.m_aEventSinkHelpers = null;
                }
            }
            System.GC.SuppressFinalize(this);
        }
    }
}

#pragma warning restore 1591
