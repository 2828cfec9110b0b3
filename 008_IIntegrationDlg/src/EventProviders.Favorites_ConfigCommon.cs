/*
 * Two event providers connect .NET events to COM connection points, one for the favourites dialog
 * events and one for the common configuration dialog events. Subscribing to OnOK, OnCancel or
 * OnInitDialog first calls Init if needed, which asks the container for the connection point. It
 * then advises a new sink helper that carries the delegate and keeps the helper with its cookie in
 * a list. Unsubscribing unadvises the first matching helper; removing the last one releases the
 * connection point, so the next subscription runs Init again. Every add, remove and Dispose runs
 * under a Monitor lock on the provider instance.
 */
namespace IIntegrationDlg {

    internal sealed partial class _IFavoritesDlgEvents_EventProvider : _IFavoritesDlgEvents_Event, System.IDisposable {
        /// <summary>
        /// Set by the constructor and used only by Init to look up the connection point; this class
        /// never releases it.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Holds one sink helper per subscribed delegate. It is null before the first subscription
        /// and again after the last removal or Dispose, and it is set and cleared together with
        /// m_ConnectionPoint.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        public event _IFavoritesDlgEvents_OnOKEventHandler OnOK {
            add {
                // The remove accessors and Dispose lock the same instance, so the list, the
                // connection point and the cookies change under one lock.
                System.Threading.Monitor.Enter(this);
                try {
                    // Runs on the first subscription, and again on the first subscription after
                    // the connection point was released by a last removal or Dispose.
                    if (m_ConnectionPoint == null)
                        Init( );
                    // A new helper is made for every add, so adding the same handler twice gives
                    // two list entries with two cookies, and it must be removed twice.
                    _IFavoritesDlgEvents_SinkHelper helper = new _IFavoritesDlgEvents_SinkHelper( );
                    int cookie = 0;
                    // The cookie returned by Advise is what Unadvise needs later. If Advise
                    // throws, the helper is never added to the list, so no stale cookie is kept.
                    m_ConnectionPoint.Advise(helper, out cookie);
                    helper.m_dwCookie = cookie;
                    // Only the OnOK delegate is set on this helper, so the OnCancel and
                    // OnInitDialog remove loops skip it because their delegate field is null.
                    helper.m_OnOKDelegate = value;
                    m_aEventSinkHelpers.Add(helper);
                } finally { System.Threading.Monitor.Exit(this); }
            }
            remove {
                System.Threading.Monitor.Enter(this);
                try {
                    // A null list means nothing was ever subscribed or everything was already
                    // removed, so the remove does nothing.
                    if (m_aEventSinkHelpers != null) {
                        // The count is taken before removal. This is sound because every path
                        // breaks right after RemoveAt, so the loop never indexes the shortened
                        // list.
                        int count = m_aEventSinkHelpers.Count;
					int index = 0;
                        for ( ; index < count; index++) {
                            _IFavoritesDlgEvents_SinkHelper helper = (_IFavoritesDlgEvents_SinkHelper)m_aEventSinkHelpers[index];
                            // Delegate equality compares target and method. Only the first match
                            // is removed, and a handler that is not found leaves everything
                            // unchanged.
                            if (helper.m_OnOKDelegate != null && helper.m_OnOKDelegate.Equals(value)) {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // The count is the size before removal. With count 2, one helper
                                // remains, so the loop breaks and the connection point stays. With
                                // count 1, the list is now empty and the code below tears
                                // everything down.
                                if (count > 1)
                                    break;
                                // Releases the runtime callable wrapper for the connection point.
                                // Nulling both fields returns the provider to its starting state,
                                // so a later add goes through Init.
                                System.Runtime.InteropServices.Marshal.ReleaseComObject((object)m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                        }
                    }
                } finally { System.Threading.Monitor.Exit(this); }
            }
        }
        /// <summary>
        /// Same subscription pattern as OnOK, but the delegate is stored in the helper's OnCancel
        /// field.
        /// </summary>
        public event _IFavoritesDlgEvents_OnCancelEventHandler OnCancel {
            add {
                System.Threading.Monitor.Enter(this);
                try {
                    if (m_ConnectionPoint == null)
                        Init( );
                    _IFavoritesDlgEvents_SinkHelper helper = new _IFavoritesDlgEvents_SinkHelper( );
                    int cookie = 0;
                    m_ConnectionPoint.Advise(helper, out cookie);
                    helper.m_dwCookie = cookie;
                    helper.m_OnCancelDelegate = value;
                    m_aEventSinkHelpers.Add(helper);
                } finally { System.Threading.Monitor.Exit(this); }
            }
            // Matches only helpers whose OnCancel delegate is set. It removes the first equal one
            // and tears down the connection point when that helper was the last in the list.
            remove {
                System.Threading.Monitor.Enter(this);
                try {
                    if (m_aEventSinkHelpers != null) {
                        int count = m_aEventSinkHelpers.Count;
					int index = 0;
                        for ( ; index < count; index++) {
                            _IFavoritesDlgEvents_SinkHelper helper = (_IFavoritesDlgEvents_SinkHelper)m_aEventSinkHelpers[index];
                            if (helper.m_OnCancelDelegate != null && helper.m_OnCancelDelegate.Equals(value)) {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count > 1)
                                    break;
                                System.Runtime.InteropServices.Marshal.ReleaseComObject((object)m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                        }
                    }
                } finally { System.Threading.Monitor.Exit(this); }
            }
        }
        /// <summary>
        /// Same subscription pattern, but the delegate is stored in the helper's OnInitDialog
        /// field.
        /// </summary>
        public event _IFavoritesDlgEvents_OnInitDialogEventHandler OnInitDialog {
            add {
                System.Threading.Monitor.Enter(this);
                try {
                    if (m_ConnectionPoint == null)
                        Init( );
                    _IFavoritesDlgEvents_SinkHelper helper = new _IFavoritesDlgEvents_SinkHelper( );
                    int cookie = 0;
                    m_ConnectionPoint.Advise(helper, out cookie);
                    helper.m_dwCookie = cookie;
                    helper.m_OnInitDialogDelegate = value;
                    m_aEventSinkHelpers.Add(helper);
                } finally { System.Threading.Monitor.Exit(this); }
            }
            // Matches only helpers whose OnInitDialog delegate is set. It removes the first equal
            // one and releases the connection point when the list had a single entry.
            remove {
                System.Threading.Monitor.Enter(this);
                try {
                    if (m_aEventSinkHelpers != null) {
                        int count = m_aEventSinkHelpers.Count;
					int index = 0;
                        for ( ; index < count; index++) {
                            _IFavoritesDlgEvents_SinkHelper helper = (_IFavoritesDlgEvents_SinkHelper)m_aEventSinkHelpers[index];
                            if (helper.m_OnInitDialogDelegate != null && helper.m_OnInitDialogDelegate.Equals(value)) {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count > 1)
                                    break;
                                System.Runtime.InteropServices.Marshal.ReleaseComObject((object)m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                        }
                    }
                } finally { System.Threading.Monitor.Exit(this); }
            }
        }
        /// <summary>
        /// Non-null exactly when m_aEventSinkHelpers is non-null. Every accessor tests one of the
        /// two and relies on the other.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        /// <summary>
        /// Called only under the lock from an add accessor when no connection point is held. It
        /// looks up the connection point and creates an empty helper list.
        /// </summary>
        private void Init() {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint point = null;
            // The identifier of the outgoing interface to look up, built with the System.Guid
            // byte-array constructor.
            System.Guid tmp = new System.Guid(new byte[] { 0x99, 0x41, 0xc9, 0xb3, 0x01, 0x1a, 0x1e, 0x4a, 0xb7, 0xac, 0x07, 0xc1, 0x60, 0x66, 0x5c, 0xe1 });
            // FindConnectionPoint returns the connection point for that identifier through the out
            // parameter, and the code stores it directly.
            m_ConnectionPointContainer.FindConnectionPoint(ref tmp, out point);
            m_ConnectionPoint = point;
            m_aEventSinkHelpers = new System.Collections.ArrayList( );
        }
        /// <summary>
        /// Only casts the container, which throws InvalidCastException if the object does not
        /// implement IConnectionPointContainer. No COM call happens until the first subscription.
        /// </summary>
        public _IFavoritesDlgEvents_EventProvider(object pContainer ) {
            m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)pContainer;
        }
        /// <summary>
        /// Unadvises the sinks still subscribed and releases the connection point, then suppresses
        /// the finalizer.
        /// </summary>
        public void Dispose() {
            System.Threading.Monitor.Enter(this);
            try {
                // A null connection point means no subscriptions are active, so there is nothing
                // to unadvise or release.
                if (m_ConnectionPoint != null) {
                    // The list is non-null here because it is cleared only together with the
                    // connection point.
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    for ( ; index < count; index++) {
                        _IFavoritesDlgEvents_SinkHelper helper = (_IFavoritesDlgEvents_SinkHelper)m_aEventSinkHelpers[index];
                        // Each remaining cookie is unadvised in turn. The helpers are not removed
                        // one by one because the whole list is dropped right after.
                        m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                    }
                    System.Runtime.InteropServices.Marshal.ReleaseComObject((object)m_ConnectionPoint);
                    m_ConnectionPoint = null;
                    m_aEventSinkHelpers = null;
                }
            } finally { System.Threading.Monitor.Exit(this); }
            // Runs outside the lock, whether or not anything was subscribed, so calling Dispose
            // twice leaves the second call with nothing to do.
            System.GC.SuppressFinalize(this);
        }
    }



    internal sealed partial class _IConfigCommonDlgEvents_EventProvider : _IConfigCommonDlgEvents_Event, System.IDisposable {
        /// <summary>
        /// Given by the constructor and read only by Init to find this dialog's connection point.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Sink helpers for this provider, one per added delegate. This list and m_ConnectionPoint
        /// are null or non-null together.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        public event _IConfigCommonDlgEvents_OnOKEventHandler OnOK {
            add {
                // Every accessor and Dispose lock this instance, so subscription changes are
                // serialized.
                System.Threading.Monitor.Enter(this);
                try {
                    // Lazily obtains the connection point on the first add, or on the first add
                    // after the last removal.
                    if (m_ConnectionPoint == null)
                        Init( );
                    _IConfigCommonDlgEvents_SinkHelper helper = new _IConfigCommonDlgEvents_SinkHelper( );
                    int cookie = 0;
                    // Registers the helper with the COM source. The returned cookie is stored so
                    // that remove and Dispose can unadvise exactly this registration.
                    m_ConnectionPoint.Advise(helper, out cookie);
                    helper.m_dwCookie = cookie;
                    helper.m_OnOKDelegate = value;
                    m_aEventSinkHelpers.Add(helper);
                } finally { System.Threading.Monitor.Exit(this); }
            }
            // Does nothing if nothing is subscribed or no helper holds an equal OnOK delegate.
            remove {
                System.Threading.Monitor.Enter(this);
                try {
                    if (m_aEventSinkHelpers != null) {
                        int count = m_aEventSinkHelpers.Count;
					int index = 0;
                        for ( ; index < count; index++) {
                            _IConfigCommonDlgEvents_SinkHelper helper = (_IConfigCommonDlgEvents_SinkHelper)m_aEventSinkHelpers[index];
                            if (helper.m_OnOKDelegate != null && helper.m_OnOKDelegate.Equals(value)) {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // A pre-removal count above 1 means other helpers remain, so the
                                // connection point is kept. Otherwise the list is empty and
                                // everything is released.
                                if (count > 1)
                                    break;
                                System.Runtime.InteropServices.Marshal.ReleaseComObject((object)m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                        }
                    }
                } finally { System.Threading.Monitor.Exit(this); }
            }
        }
        public event _IConfigCommonDlgEvents_OnCancelEventHandler OnCancel {
            add {
                System.Threading.Monitor.Enter(this);
                try {
                    // Same lazy initialization as OnOK, so any of the three events can be the
                    // first one subscribed.
                    if (m_ConnectionPoint == null)
                        Init( );
                    _IConfigCommonDlgEvents_SinkHelper helper = new _IConfigCommonDlgEvents_SinkHelper( );
                    int cookie = 0;
                    m_ConnectionPoint.Advise(helper, out cookie);
                    helper.m_dwCookie = cookie;
                    helper.m_OnCancelDelegate = value;
                    m_aEventSinkHelpers.Add(helper);
                } finally { System.Threading.Monitor.Exit(this); }
            }
            remove {
                System.Threading.Monitor.Enter(this);
                try {
                    if (m_aEventSinkHelpers != null) {
                        int count = m_aEventSinkHelpers.Count;
					int index = 0;
                        for ( ; index < count; index++) {
                            _IConfigCommonDlgEvents_SinkHelper helper = (_IConfigCommonDlgEvents_SinkHelper)m_aEventSinkHelpers[index];
                            // Helpers created for other events have a null OnCancel field and are
                            // skipped by this test.
                            if (helper.m_OnCancelDelegate != null && helper.m_OnCancelDelegate.Equals(value)) {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // With count 3, two helpers stay and the loop just breaks. With
                                // count 1, the code below releases and nulls the shared state.
                                if (count > 1)
                                    break;
                                System.Runtime.InteropServices.Marshal.ReleaseComObject((object)m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                        }
                    }
                } finally { System.Threading.Monitor.Exit(this); }
            }
        }
        public event _IConfigCommonDlgEvents_OnInitDialogEventHandler OnInitDialog {
            add {
                System.Threading.Monitor.Enter(this);
                try {
                    if (m_ConnectionPoint == null)
                        Init( );
                    _IConfigCommonDlgEvents_SinkHelper helper = new _IConfigCommonDlgEvents_SinkHelper( );
                    int cookie = 0;
                    m_ConnectionPoint.Advise(helper, out cookie);
                    helper.m_dwCookie = cookie;
                    // Only this field is set, so this helper is removed only through the
                    // OnInitDialog remove accessor or Dispose.
                    helper.m_OnInitDialogDelegate = value;
                    m_aEventSinkHelpers.Add(helper);
                } finally { System.Threading.Monitor.Exit(this); }
            }
            remove {
                System.Threading.Monitor.Enter(this);
                try {
                    if (m_aEventSinkHelpers != null) {
                        int count = m_aEventSinkHelpers.Count;
					int index = 0;
                        for ( ; index < count; index++) {
                            _IConfigCommonDlgEvents_SinkHelper helper = (_IConfigCommonDlgEvents_SinkHelper)m_aEventSinkHelpers[index];
                            if (helper.m_OnInitDialogDelegate != null && helper.m_OnInitDialogDelegate.Equals(value)) {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // Teardown happens only when the removed helper was the last one
                                // for any of the three events.
                                if (count > 1)
                                    break;
                                System.Runtime.InteropServices.Marshal.ReleaseComObject((object)m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                        }
                    }
                } finally { System.Threading.Monitor.Exit(this); }
            }
        }
        /// <summary>
        /// Shared by all three events. One connection point serves every helper, whichever event it
        /// carries.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        private void Init() {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint point = null;
            // The identifier of the outgoing interface to look up, built with the System.Guid
            // byte-array constructor.
            System.Guid tmp = new System.Guid(new byte[] { 0xcd, 0xc8, 0x29, 0x65, 0x89, 0x8a, 0xd5, 0x11, 0xab, 0x6d, 0x00, 0xc0, 0x4f, 0x68, 0x03, 0xd1 });
            m_ConnectionPointContainer.FindConnectionPoint(ref tmp, out point);
            // Stored together with a new empty list, which keeps the paired-null rule used by the
            // accessors.
            m_ConnectionPoint = point;
            m_aEventSinkHelpers = new System.Collections.ArrayList( );
        }
        public _IConfigCommonDlgEvents_EventProvider(object pContainer ) {
            // Only the cast happens here, which throws InvalidCastException for an object that is
            // not a connection point container.
            m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)pContainer;
        }
        public void Dispose() {
            // Same as the favourites Dispose: unadvises the remaining sinks and releases the
            // connection point, then suppresses the finalizer.
            System.Threading.Monitor.Enter(this);
            try {
                // Skips everything when no subscription is active, so a Dispose after all handlers
                // were removed, or a second Dispose, does nothing.
                if (m_ConnectionPoint != null) {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    for ( ; index < count; index++) {
                        _IConfigCommonDlgEvents_SinkHelper helper = (_IConfigCommonDlgEvents_SinkHelper)m_aEventSinkHelpers[index];
                        // Unadvises every cookie still registered, whichever event its helper
                        // carries.
                        m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                    }
                    // After the wrapper is released, nulling both fields makes a later add run
                    // Init again instead of using the released object.
                    System.Runtime.InteropServices.Marshal.ReleaseComObject((object)m_ConnectionPoint);
                    m_ConnectionPoint = null;
                    m_aEventSinkHelpers = null;
                }
            } finally { System.Threading.Monitor.Exit(this); }
            System.GC.SuppressFinalize(this);
        }
	}
}
