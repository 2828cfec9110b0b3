/*
 * Connects .NET handlers for the OnOK, OnCancel and OnInitDialog events to a COM object's
 * connection point. The constructor only stores the source object as an IConnectionPointContainer.
 * The connection point is looked up lazily by Init when the first handler is added. Each added
 * handler gets its own sink helper, which is advised on the connection point and keeps its cookie
 * so that remove or Dispose can unadvise it later. All three events share the connection point and
 * the sink list, which are guarded by locking on this instance. Both are released together when
 * the last sink is removed or when Dispose runs.
 */
namespace IMANNEWBULKSECURITYLib {
    using System;
    using System.Collections;

    internal sealed partial class _IManNewBulkSecurityDlgEvents_EventProvider : IMANNEWBULKSECURITYLib._IManNewBulkSecurityDlgEvents_Event, System.IDisposable {
        /// <summary>
        /// Set only by the constructor. Init uses it to find the connection point again after a
        /// full release.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Holds one entry per added handler, across all three events. It is null until Init runs,
        /// and null again after the last sink is removed or after Dispose.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Null means not connected. Each add accessor checks this to decide whether Init must run
        /// first.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Looks up the event interface's connection point and starts a fresh, empty sink list. It
        /// runs only under the lock, from an add accessor, when m_ConnectionPoint is null, so it
        /// also reconnects after a full release.
        /// </summary>
        private void Init() {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint pCP = null;
            // The interface ID of the dialog event interface, given as its 16 raw bytes.
            System.Guid IID__IManNewBulkSecurityDlgEvents = new System.Guid(new byte[] {
                        151,
                        77,
                        217,
                        239,
                        113,
                        142,
                        80,
                        64,
                        179,
                        196,
                        52,
                        157,
                        93,
                        109,
                        155,
                        90});
            this.m_ConnectionPointContainer.FindConnectionPoint(ref IID__IManNewBulkSecurityDlgEvents, out pCP);
            this.m_ConnectionPoint = pCP;
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        public event IMANNEWBULKSECURITYLib._IManNewBulkSecurityDlgEvents_OnOKEventHandler OnOK { add {
            IMANNEWBULKSECURITYLib._IManNewBulkSecurityDlgEvents_SinkHelper oSink = null;
            int dwCookie = 0;
            try {
                // Locks on this instance, the same lock taken by every remove accessor and by
                // Dispose, so Init and changes to the list never interleave.
                System.Threading.Monitor.Enter(this);
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                // Each call advises a new sink, so adding the same delegate twice produces two
                // sinks and two cookies. Only this sink's OnOK delegate is set; its other delegate
                // fields stay null.
                oSink = new IMANNEWBULKSECURITYLib._IManNewBulkSecurityDlgEvents_SinkHelper();
                dwCookie = 0;
                // Advise hands the sink to the COM source and returns the cookie that Unadvise
                // needs later.
                this.m_ConnectionPoint.Advise(oSink, out dwCookie);
                oSink.m_dwCookie = dwCookie;
                oSink.m_OnOKDelegate = value;
                this.m_aEventSinkHelpers.Add(oSink);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        // Scans for the first sink whose OnOK delegate equals value, unadvises it and stops. A
        // handler added twice therefore needs two removes. If nothing matches, or nothing was ever
        // added, no change is made.
        remove {
            int count;
            int index;
            IMANNEWBULKSECURITYLib._IManNewBulkSecurityDlgEvents_SinkHelper oSink;
            try {
                System.Threading.Monitor.Enter(this);
                if ((this.m_aEventSinkHelpers != null)) {
                    // count is taken before RemoveAt. The loop breaks right after a removal, so
                    // the shifted list is never indexed again.
                    count = this.m_aEventSinkHelpers.Count;
                    for (index = 0; (index < count); index = (index + 1)) {
                        oSink = ((IMANNEWBULKSECURITYLib._IManNewBulkSecurityDlgEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((oSink.m_OnOKDelegate != null) 
                                    && oSink.m_OnOKDelegate.Equals(value))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(oSink.m_dwCookie);
                            // count is the size before removal. With 2 sinks, removing one leaves
                            // 1 and the connection stays. With 1 sink, the list is now empty, so
                            // the connection point is released, both fields are reset, and the
                            // next add runs Init again.
                            if ((count > 1)) {
                                break;
                            }
                            else {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        } }

        /// <summary>
        /// Follows the OnOK pattern but sets only the cancel delegate. Because sinks of all events
        /// share one list, this remove releases the connection only when its sink is the last sink
        /// of any kind.
        /// </summary>
        public event IMANNEWBULKSECURITYLib._IManNewBulkSecurityDlgEvents_OnCancelEventHandler OnCancel { add {
            IMANNEWBULKSECURITYLib._IManNewBulkSecurityDlgEvents_SinkHelper oSink = null;
            int dwCookie = 0;
            try {
                System.Threading.Monitor.Enter(this);
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                oSink = new IMANNEWBULKSECURITYLib._IManNewBulkSecurityDlgEvents_SinkHelper();
                dwCookie = 0;
                this.m_ConnectionPoint.Advise(oSink, out dwCookie);
                oSink.m_dwCookie = dwCookie;
                oSink.m_OnCancelDelegate = value;
                this.m_aEventSinkHelpers.Add(oSink);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        remove {
            int count;
            int index;
            IMANNEWBULKSECURITYLib._IManNewBulkSecurityDlgEvents_SinkHelper oSink;
            try {
                System.Threading.Monitor.Enter(this);
                if ((this.m_aEventSinkHelpers != null)) {
                    count = this.m_aEventSinkHelpers.Count;
                    for (index = 0; (index < count); index = (index + 1)) {
                        oSink = ((IMANNEWBULKSECURITYLib._IManNewBulkSecurityDlgEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        // Sinks registered for other events have this field null and are skipped.
                        if (((oSink.m_OnCancelDelegate != null) 
                                    && oSink.m_OnCancelDelegate.Equals(value))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(oSink.m_dwCookie);
                            if ((count > 1)) {
                                break;
                            }
                            else {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        } }

        /// <summary>
        /// Follows the OnOK pattern, storing the handler in the sink's OnInitDialog delegate field.
        /// </summary>
        public event IMANNEWBULKSECURITYLib._IManNewBulkSecurityDlgEvents_OnInitDialogEventHandler OnInitDialog { add {
            IMANNEWBULKSECURITYLib._IManNewBulkSecurityDlgEvents_SinkHelper oSink = null;
            int dwCookie = 0;
            try {
                System.Threading.Monitor.Enter(this);
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                oSink = new IMANNEWBULKSECURITYLib._IManNewBulkSecurityDlgEvents_SinkHelper();
                dwCookie = 0;
                this.m_ConnectionPoint.Advise(oSink, out dwCookie);
                oSink.m_dwCookie = dwCookie;
                oSink.m_OnInitDialogDelegate = value;
                this.m_aEventSinkHelpers.Add(oSink);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        remove {
            int count;
            int index;
            IMANNEWBULKSECURITYLib._IManNewBulkSecurityDlgEvents_SinkHelper oSink;
            try {
                System.Threading.Monitor.Enter(this);
                if ((this.m_aEventSinkHelpers != null)) {
                    count = this.m_aEventSinkHelpers.Count;
                    for (index = 0; (index < count); index = (index + 1)) {
                        oSink = ((IMANNEWBULKSECURITYLib._IManNewBulkSecurityDlgEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        // Equals compares delegates by target and method, so a newly created
                        // delegate for the same method on the same object still matches.
                        if (((oSink.m_OnInitDialogDelegate != null) 
                                    && oSink.m_OnInitDialogDelegate.Equals(value))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(oSink.m_dwCookie);
                            if ((count > 1)) {
                                break;
                            }
                            else {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        } }

        /// <summary>
        /// The cast throws InvalidCastException if the object does not implement
        /// IConnectionPointContainer. No connection is made here.
        /// </summary>
        public _IManNewBulkSecurityDlgEvents_EventProvider(object objectWithConnectionPoints) {
            this.m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(objectWithConnectionPoints));
        }

        /// <summary>
        /// Unadvises every remaining sink, whatever its event, then releases the connection point.
        /// Afterwards the provider looks unconnected, so a later add would reconnect through Init.
        /// If no handler is attached, only the lock is taken.
        /// </summary>
        public void Dispose() {
            int count;
            int index;
            IMANNEWBULKSECURITYLib._IManNewBulkSecurityDlgEvents_SinkHelper oSink;
            try {
                System.Threading.Monitor.Enter(this);
                if ((this.m_ConnectionPoint != null)) {
                    // m_aEventSinkHelpers is non-null whenever m_ConnectionPoint is, because Init
                    // sets both and every release clears both together.
                    count = this.m_aEventSinkHelpers.Count;
                    for (index = 0; (index < count); index = (index + 1)) {
                        oSink = ((IMANNEWBULKSECURITYLib._IManNewBulkSecurityDlgEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        // Each sink's stored cookie identifies its own advise, so every handler's
                        // sink is detached individually before the connection point is released.
                        this.m_ConnectionPoint.Unadvise(oSink.m_dwCookie);
                    }
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                    this.m_ConnectionPoint = null;
                    this.m_aEventSinkHelpers = null;
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
            // Then keeps the finalizer from running when the object is collected.
            System.GC.SuppressFinalize(this);
        }
    }
}
