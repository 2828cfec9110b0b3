namespace LanbeTor {
    using System;
    using System.Runtime.InteropServices;
    using System.Collections;
    
    
    /// <summary>
    ///The ICommandEvents_EventProvider class provides the Event Adding and Removing services for _ICommandEvents.
    ///</summary>
    internal sealed partial class _ICommandEvents_EventProvider : _ICommandEvents_Event, System.IDisposable {
        
        /// <summary>
        ///PRIVATE MEMBERS
        ///</summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;

        /// <summary>
        /// Sinks currently advised, one per added handler, in the order they were added. Null
        /// before the first add and after the last removal.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;

        /// <summary>
        /// Obtained by Init on the first add and released when the last sink is removed. Null means
        /// no connection is held.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        
        /// <summary>
        ///Init acquires the connection point for the default event interface.
        ///</summary>
        private void Init() {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint aConnectionPoint = default(System.Runtime.InteropServices.ComTypes.IConnectionPoint);
            // Identifier of the event interface requested from the container. It has to name the
            // interface the sinks implement, because Advise hands those sinks to the connection
            // point this call returns.
            System.Guid ICommandEventsGUID = new System.Guid(new byte[] {4, 159, 103, 49, 189, 62, 210, 17, 166, 221, 0, 96, 8, 58, 148, 45});
            // If the container has no such connection point, the failure surfaces as an exception.
            // m_ConnectionPoint then stays null and no list is created, so the next add tries
            // again.
            m_ConnectionPointContainer.FindConnectionPoint(ref(ICommandEventsGUID), out(aConnectionPoint));
            m_ConnectionPoint = aConnectionPoint;
            // A fresh list is created together with the connection point, so the two fields are
            // always null or non-null together.
            m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
        
        /// <summary>
        ///PUBLIC MEMBERS
        ///</summary>
        /// <summary>
        ///ADD PreOnOKEventHandler
        ///</summary>
        public event _ICommandEvents_PreOnOKEventHandler PreOnOK { add {
            // Event registration services for the sink handling of the events.
            // When the event method "PreOnOK" is added, create a new sink for the event
            // and add the sink to the sink collection.
            // Call the Advise method of the Connection Point class to establish the connection between
            // the event and the sink method, finally keeping the cookie value returned.
            // 
            // Perform a check to see if the ConnectionPoint is Null, if its Null then call the Init method
            // to insitiate the ConnectionPoint.
            _ICommandEvents_SinkHelper aSink;
            int cookie;
            bool lockTaken = false;
            try {
                // Serializes all adds and removes on this provider, so the null check, Init and
                // the list changes act as one step. lockTaken lets the finally exit only a lock
                // that was actually taken.
                System.Threading.Monitor.Enter(this, ref lockTaken);
                // The connection is lazy. Nothing is advised until the first handler of any kind
                // is added, and again after the last one has been removed.
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                // Each added handler gets its own sink and its own Advise. Adding the same handler
                // twice gives two sinks, and it runs twice per event until it is removed twice.
                aSink = new _ICommandEvents_SinkHelper();
                cookie = 0;
                // If Advise throws, the sink is never stored, so there is nothing to unadvise
                // later. The finally still releases the lock.
                m_ConnectionPoint.Advise(aSink, out cookie);
                // The cookie is kept on the sink because Unadvise needs it to drop this exact
                // connection.
                aSink.m_dwCookie = cookie;
                // Only this delegate field is set on the sink, and it is the field remove_PreOnOK
                // matches on.
                aSink.m_PreOnOKDelegate = value;
                // Sinks are listed only after Advise has succeeded, so every sink in the list
                // holds a live cookie.
                m_aEventSinkHelpers.Add(aSink);
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        ///REMOVE PreOnOKEventHandler
        ///</summary>
        remove {
            // Event registration services for the sink handling of the events.
            // When the event method "PreOnOK" is removed, traverse through the list of currently added sinks
            // to find the one associated with the event. Call the Unadvise method of the Connection Point 
            // class to relase the connection between the event and the sink method.
            // 
            // Perform a check to see if there is any sink added in the list, if its null then return.
            int count;
            int  index;
            _ICommandEvents_SinkHelper aSink;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                // Null means no handler was added yet or the last one was removed, so the call
                // does nothing.
                if ((m_aEventSinkHelpers != null)) {
                    // Read once before the loop. The loop breaks right after any removal, so it
                    // never indexes past the shortened list.
                    count = m_aEventSinkHelpers.Count;
                    for (index = 0; (index < count); index = (index + 1)) {
                        aSink = ((_ICommandEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                        // Delegate Equals compares target and method, so a separately built
                        // delegate for the same method and object still matches. Only sinks whose
                        // PreOnOK field is set can match, so sinks made for other events are never
                        // removed here. A null handler matches no sink.
                        if (((aSink.m_PreOnOKDelegate != null) 
                                    && aSink.m_PreOnOKDelegate.Equals(value))) {
                            // Only the first matching sink is removed. A handler added twice needs
                            // two removals.
                            m_aEventSinkHelpers.RemoveAt(index);
                            // Drops the connection with the cookie stored when this sink was
                            // added.
                            m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
                            // count still holds the size from before RemoveAt, so count > 1 means
                            // other sinks remain. Example: with 3 sinks count is 3 and the
                            // connection stays open; with 1 sink count is 1 and the list is now
                            // empty.
                            if ((count > 1)) {
                                break;
                            }
                            // The last sink has gone, so the connection point wrapper is released
                            // and both fields are reset. The next add sees the null connection
                            // point, calls Init, and gets a new connection point and a new list.
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        } }
        
        /// <summary>
        ///ADD _ICommandEvents_PostOnOKEventHandler
        ///</summary>
        public event _ICommandEvents_PostOnOKEventHandler PostOnOK { add {
            // Event registration services for the sink handling of the events.
            // When the event method "PostOnOK" is added, create a new sink for the event
            // and add the sink to the sink collection.
            // Call the Advise method of the Connection Point class to establish the connection between
            // the event and the sink method, finally keeping the cookie value returned.
            // 
            // Perform a check to see if the ConnectionPoint is Null, if its Null then call the Init method
            // to insitiate the ConnectionPoint.
            _ICommandEvents_SinkHelper aSink;
            int cookie;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                aSink = new _ICommandEvents_SinkHelper();
                cookie = 0;
                // Same steps as add_PreOnOK. The sink is stored only after Advise has returned its
                // cookie.
                m_ConnectionPoint.Advise(aSink, out cookie);
                aSink.m_dwCookie = cookie;
                // Only the PostOnOK field is set, and remove_PostOnOK matches on it.
                aSink.m_PostOnOKDelegate = value;
                m_aEventSinkHelpers.Add(aSink);
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        ///REMOVE PostOnOKEventHandler
        ///</summary>
        remove {
            // Event registration services for the sink handling of the events.
            // When the event method "PostOnOK" is removed, traverse through the list of currently added sinks
            // to find the one associated with the event. Call the Unadvise method of the Connection Point 
            // class to relase the connection between the event and the sink method.
            // 
            // Perform a check to see if there is any sink added in the list, if its null then return.
            int count;
            int  index;
            _ICommandEvents_SinkHelper aSink;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((m_aEventSinkHelpers != null)) {
                    // Size before removal. The count > 1 test below depends on it.
                    count = m_aEventSinkHelpers.Count;
                    for (index = 0; (index < count); index = (index + 1)) {
                        aSink = ((_ICommandEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                        // A match needs the PostOnOK field set and equal to the handler. A null
                        // handler never matches.
                        if (((aSink.m_PostOnOKDelegate != null) 
                                    && aSink.m_PostOnOKDelegate.Equals(value))) {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
                            // Other sinks remain, so the shared connection point stays open.
                            if ((count > 1)) {
                                break;
                            }
                            // This was the only sink, so the connection point is released and the
                            // next add calls Init again.
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        } }
        
        /// <summary>
        ///ADD OnCancelEventHandler
        ///</summary>
        public event _ICommandEvents_OnCancelEventHandler OnCancel { add {
            // Event registration services for the sink handling of the events.
            // When the event method "OnCancel" is added, create a new sink for the event
            // and add the sink to the sink collection.
            // Call the Advise method of the Connection Point class to establish the connection between
            // the event and the sink method, finally keeping the cookie value returned.
            // 
            // Perform a check to see if the ConnectionPoint is Null, if its Null then call the Init method
            // to insitiate the ConnectionPoint.
            _ICommandEvents_SinkHelper aSink;
            int cookie;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                aSink = new _ICommandEvents_SinkHelper();
                cookie = 0;
                // Same steps as add_PreOnOK. The connection point is created on the first add of
                // any event kind.
                m_ConnectionPoint.Advise(aSink, out cookie);
                aSink.m_dwCookie = cookie;
                // Only the OnCancel field is set, and remove_OnCancel matches on it.
                aSink.m_OnCancelDelegate = value;
                m_aEventSinkHelpers.Add(aSink);
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        ///REMOVE OnCancel EventHandler
        ///</summary>
        remove {
            // Event registration services for the sink handling of the events.
            // When the event method "OnCancel" is removed, traverse through the list of currently added sinks
            // to find the one associated with the event. Call the Unadvise method of the Connection Point 
            // class to relase the connection between the event and the sink method.
            // 
            // Perform a check to see if there is any sink added in the list, if its null then return.
            int count;
            int  index;
            _ICommandEvents_SinkHelper aSink;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((m_aEventSinkHelpers != null)) {
                    count = m_aEventSinkHelpers.Count;
                    for (index = 0; (index < count); index = (index + 1)) {
                        aSink = ((_ICommandEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                        // Only sinks made by add_OnCancel can match here. Each call removes at
                        // most one.
                        if (((aSink.m_OnCancelDelegate != null) 
                                    && aSink.m_OnCancelDelegate.Equals(value))) {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
                            // count is the size before RemoveAt. Example: 2 sinks leave 1 still
                            // advised, so the connection stays.
                            if ((count > 1)) {
                                break;
                            }
                            // The list is empty now, so the connection point is released and both
                            // fields reset.
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        } }
        
        /// <summary>
        ///ADD OnInitDialogEventHandler
        ///</summary>
        public event _ICommandEvents_OnInitDialogEventHandler OnInitDialog { add {
            // Event registration services for the sink handling of the events.
            // When the event method "OnInitDialog" is added, create a new sink for the event
            // and add the sink to the sink collection.
            // Call the Advise method of the Connection Point class to establish the connection between
            // the event and the sink method, finally keeping the cookie value returned.
            // 
            // Perform a check to see if the ConnectionPoint is Null, if its Null then call the Init method
            // to insitiate the ConnectionPoint.
            _ICommandEvents_SinkHelper aSink;
            int cookie;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                aSink = new _ICommandEvents_SinkHelper();
                cookie = 0;
                // Same steps as add_PreOnOK. If Advise throws, the sink is not listed.
                m_ConnectionPoint.Advise(aSink, out cookie);
                aSink.m_dwCookie = cookie;
                // Only the OnInitDialog field is set, and remove_OnInitDialog matches on it.
                aSink.m_OnInitDialogDelegate = value;
                m_aEventSinkHelpers.Add(aSink);
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        ///REMOVE OnInitDialog EventHandler
        ///</summary>
        remove {
            // Event registration services for the sink handling of the events.
            // When the event method "OnInitDialog" is removed, traverse through the list of currently added sinks
            // to find the one associated with the event. Call the Unadvise method of the Connection Point 
            // class to relase the connection between the event and the sink method.
            // 
            // Perform a check to see if there is any sink added in the list, if its null then return.
            int count;
            int  index;
            _ICommandEvents_SinkHelper aSink;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((m_aEventSinkHelpers != null)) {
                    count = m_aEventSinkHelpers.Count;
                    for (index = 0; (index < count); index = (index + 1)) {
                        aSink = ((_ICommandEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                        // Only sinks made by add_OnInitDialog can match. A handler added twice is
                        // removed one sink per call.
                        if (((aSink.m_OnInitDialogDelegate != null) 
                                    && aSink.m_OnInitDialogDelegate.Equals(value))) {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
                            // Other sinks remain, so the connection is kept.
                            if ((count > 1)) {
                                break;
                            }
                            // The last sink is gone, so the connection is released until the next
                            // add.
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        } }

        /// <summary>
        /// No connection point is looked up here. That waits for the first add.
        /// </summary>
        public _ICommandEvents_EventProvider(object container) {
            // The cast throws InvalidCastException if container does not implement
            // IConnectionPointContainer.
            m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(container);
        }

        /// <summary>
        /// Unadvises the sinks still subscribed and releases the connection point, then suppresses
        /// the finalizer.
        /// </summary>
        public void Dispose() {
            int count;
            int index;
            _ICommandEvents_SinkHelper aSink;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((m_ConnectionPoint != null)) {
                    count = m_aEventSinkHelpers.Count;
                    for (index = 0; (index < count); index = (index + 1)) {
                        aSink = ((_ICommandEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                        m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
                    }
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                    m_ConnectionPoint = null;
                    m_aEventSinkHelpers = null;
                }
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
            GC.SuppressFinalize(this);
        }
    }
    
    /// <summary>
    ///LoginDlg Event Sink Helper. This class implements the event interface of the control.
    ///</summary>
    [TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class _ILoginDlgEvents_SinkHelper : _ILoginDlgEvents {
        
        /// <summary>
        /// One sink is advised per handler, and only one of the three delegate fields is set. The
        /// connection point still calls every event method on every advised sink, so the null
        /// checks drop the events this sink was not made for.
        /// </summary>
        public _ILoginDlgEvents_OnOKEventHandler m_OnOKDelegate;
        
        public _ILoginDlgEvents_OnCancelEventHandler m_OnCancelDelegate;
        
        public _ILoginDlgEvents_OnInitDialogEventHandler m_OnInitDialogDelegate;

        /// <summary>
        /// 0 until the provider stores the cookie returned by Advise. Unadvise needs the stored
        /// value to disconnect this sink.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        ///REDIRECTION METHODS
        ///These methods are called by the Event the object we are Sinking. They in turn invoke the required delegate on the Event Handler.
        ///</summary>
        public void OnOK(object vData) {
            // Null whenever this sink was made for a different event, or was added with a null
            // handler.
            if ((m_OnOKDelegate != null)) {
                // vData is passed to the handler as received. An exception thrown by the handler
                // propagates to the caller of OnOK.
                m_OnOKDelegate(vData);
            }
            return;
        }
        
        public void OnCancel(object vData) {
            // Null unless this sink was made for OnCancel.
            if ((m_OnCancelDelegate != null)) {
                m_OnCancelDelegate(vData);
            }
            return;
        }
        
        public void OnInitDialog(object vData) {
            // Null unless this sink was made for OnInitDialog.
            if ((m_OnInitDialogDelegate != null)) {
                m_OnInitDialogDelegate(vData);
            }
            return;
        }

        /// <summary>
        ///CONSTRUCTOR
        ///</summary>
        internal _ILoginDlgEvents_SinkHelper() {
            // Internal, so sinks are created only inside this assembly. Every field starts empty,
            // and the provider fills in the cookie and one delegate.
            m_dwCookie = 0;
            m_OnOKDelegate = null;
            m_OnCancelDelegate = null;
            m_OnInitDialogDelegate = null;
        }
    }
    
    /// <summary>
    ///The LoginDlg_EventProvider class provides the Event Adding and Removing services for ILoginDlgEvents.
    ///</summary>
    internal sealed partial class _ILoginDlgEvents_EventProvider : _ILoginDlgEvents_Event, System.IDisposable {
        
        /// <summary>
        ///PRIVATE MEMBERS
        ///</summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;

        /// <summary>
        /// Sinks currently advised for the login dialog events, null together with
        /// m_ConnectionPoint.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;

        /// <summary>
        /// Created by Init on the first add and released when the last sink is removed.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        
        /// <summary>
        ///Init acquires the connection point for the default event interface.
        ///</summary>
        private void Init() {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint aConnectionPoint = default(System.Runtime.InteropServices.ComTypes.IConnectionPoint);
            // Identifier of the event interface requested. It has to name the interface
            // _ILoginDlgEvents_SinkHelper implements, since those sinks are passed to Advise.
            System.Guid ILoginDlgEventsGUID = new System.Guid(new byte[] {41, 185, 131, 117, 87, 56, 210, 17, 172, 223, 0, 160, 201, 112, 244, 157});
            // A failure here surfaces as an exception and leaves both fields null.
            m_ConnectionPointContainer.FindConnectionPoint(ref(ILoginDlgEventsGUID), out(aConnectionPoint));
            m_ConnectionPoint = aConnectionPoint;
            m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
        
        /// <summary>
        ///PUBLIC MEMBERS
        ///</summary>
        /// <summary>
        ///ADD _ILoginDlgEvents_OnOKEventHandler
        ///</summary>
        public event _ILoginDlgEvents_OnOKEventHandler OnOK { add {
            // Event registration services for the sink handling of the events.
            // When the event method "OnOK" is added, create a new sink for the event
            // and add the sink to the sink collection.
            // Call the Advise method of the Connection Point class to establish the connection between
            // the event and the sink method, finally keeping the cookie value returned.
            // 
            // Perform a check to see if the ConnectionPoint is Null, if its Null then call the Init method
            // to insitiate the ConnectionPoint.
            _ILoginDlgEvents_SinkHelper aSink;
            int cookie;
            bool lockTaken = false;
            try {
                // Serializes adds and removes. The finally exits only a lock that was taken.
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                aSink = new _ILoginDlgEvents_SinkHelper();
                cookie = 0;
                // Each handler gets its own sink and cookie. A second add of the same handler
                // makes a second sink.
                m_ConnectionPoint.Advise(aSink, out cookie);
                aSink.m_dwCookie = cookie;
                // Only m_OnOKDelegate is set, so this sink reacts only to OnOK.
                aSink.m_OnOKDelegate = value;
                m_aEventSinkHelpers.Add(aSink);
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        ///REMOVE OnOKEventHandler
        ///</summary>
        remove {
            // Event registration services for the sink handling of the events.
            // When the event method "OnOK" is removed, traverse through the list of currently added sinks
            // to find the one associated with the event. Call the Unadvise method of the Connection Point 
            // class to relase the connection between the event and the sink method.
            // 
            // Perform a check to see if there is any sink added in the list, if its null then return.
            int count;
            int  index;
            _ILoginDlgEvents_SinkHelper aSink;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((m_aEventSinkHelpers != null)) {
                    // Size before removal, used by the count > 1 test.
                    count = m_aEventSinkHelpers.Count;
                    for (index = 0; (index < count); index = (index + 1)) {
                        aSink = ((_ILoginDlgEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                        // A null handler matches nothing. Only sinks holding an OnOK handler are
                        // compared.
                        if (((aSink.m_OnOKDelegate != null) 
                                    && aSink.m_OnOKDelegate.Equals(value))) {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
                            // Other sinks remain, so the connection is kept.
                            if ((count > 1)) {
                                break;
                            }
                            // The last sink is gone, so the connection point is released and the
                            // next add calls Init again.
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        } }
        
        /// <summary>
        ///ADD _ILoginDlgEvents_OnCancelEventHandler
        ///</summary>
        public event _ILoginDlgEvents_OnCancelEventHandler OnCancel { add {
            // Event registration services for the sink handling of the events.
            // When the event method "OnCancel" is added, create a new sink for the event
            // and add the sink to the sink collection.
            // Call the Advise method of the Connection Point class to establish the connection between
            // the event and the sink method, finally keeping the cookie value returned.
            // 
            // Perform a check to see if the ConnectionPoint is Null, if its Null then call the Init method
            // to insitiate the ConnectionPoint.
            _ILoginDlgEvents_SinkHelper aSink;
            int cookie;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                aSink = new _ILoginDlgEvents_SinkHelper();
                cookie = 0;
                // Same steps as add_OnOK. The sink is listed only after Advise succeeds.
                m_ConnectionPoint.Advise(aSink, out cookie);
                aSink.m_dwCookie = cookie;
                // Only m_OnCancelDelegate is set, so this sink reacts only to OnCancel.
                aSink.m_OnCancelDelegate = value;
                m_aEventSinkHelpers.Add(aSink);
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        ///REMOVE OnCancel EventHandler
        ///</summary>
        remove {
            // Event registration services for the sink handling of the events.
            // When the event method "OnCancel" is removed, traverse through the list of currently added sinks
            // to find the one associated with the event. Call the Unadvise method of the Connection Point 
            // class to relase the connection between the event and the sink method.
            // 
            // Perform a check to see if there is any sink added in the list, if its null then return.
            int count;
            int  index;
            _ILoginDlgEvents_SinkHelper aSink;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((m_aEventSinkHelpers != null)) {
                    count = m_aEventSinkHelpers.Count;
                    for (index = 0; (index < count); index = (index + 1)) {
                        aSink = ((_ILoginDlgEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                        // Only sinks made by add_OnCancel can match, and each call removes at most
                        // one.
                        if (((aSink.m_OnCancelDelegate != null) 
                                    && aSink.m_OnCancelDelegate.Equals(value))) {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
                            // count is the size before removal. Example: 3 sinks leave 2, so the
                            // connection stays.
                            if ((count > 1)) {
                                break;
                            }
                            // This was the only sink, so the connection point is released.
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        } }
        
        /// <summary>
        ///ADD _ILoginDlgEvents_OnInitDialogEventHandler
        ///</summary>
        public event _ILoginDlgEvents_OnInitDialogEventHandler OnInitDialog { add {
            // Event registration services for the sink handling of the events.
            // When the event method "OnInitDialog" is added, create a new sink for the event
            // and add the sink to the sink collection.
            // Call the Advise method of the Connection Point class to establish the connection between
            // the event and the sink method, finally keeping the cookie value returned.
            // 
            // Perform a check to see if the ConnectionPoint is Null, if its Null then call the Init method
            // to insitiate the ConnectionPoint.
            _ILoginDlgEvents_SinkHelper aSink;
            int cookie;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                aSink = new _ILoginDlgEvents_SinkHelper();
                cookie = 0;
                // Same steps as add_OnOK. If Advise throws, nothing is listed.
                m_ConnectionPoint.Advise(aSink, out cookie);
                aSink.m_dwCookie = cookie;
                // Only m_OnInitDialogDelegate is set, so this sink reacts only to OnInitDialog.
                aSink.m_OnInitDialogDelegate = value;
                m_aEventSinkHelpers.Add(aSink);
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        ///REMOVE OnInitDialog EventHandler
        ///</summary>
        remove {
            // Event registration services for the sink handling of the events.
            // When the event method "OnInitDialog" is removed, traverse through the list of currently added sinks
            // to find the one associated with the event. Call the Unadvise method of the Connection Point 
            // class to relase the connection between the event and the sink method.
            // 
            // Perform a check to see if there is any sink added in the list, if its null then return.
            int count;
            int  index;
            _ILoginDlgEvents_SinkHelper aSink;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((m_aEventSinkHelpers != null)) {
                    count = m_aEventSinkHelpers.Count;
                    for (index = 0; (index < count); index = (index + 1)) {
                        aSink = ((_ILoginDlgEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                        // Only sinks made by add_OnInitDialog can match.
                        if (((aSink.m_OnInitDialogDelegate != null) 
                                    && aSink.m_OnInitDialogDelegate.Equals(value))) {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
                            // Other sinks remain, so the connection is kept.
                            if ((count > 1)) {
                                break;
                            }
                            // The last sink is gone, so the connection point is released and both
                            // fields reset.
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        } }

        public _ILoginDlgEvents_EventProvider(object container) {
            // The cast throws InvalidCastException if container is not an
            // IConnectionPointContainer. The connection is made later, on the first add.
            m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(container);
        }

        public void Dispose() {
            // Unadvises the sinks still subscribed and releases the connection point, then
            // suppresses the finalizer.
            int count;
            int index;
            _ILoginDlgEvents_SinkHelper aSink;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((m_ConnectionPoint != null)) {
                    count = m_aEventSinkHelpers.Count;
                    for (index = 0; (index < count); index = (index + 1)) {
                        aSink = ((_ILoginDlgEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                        m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
                    }
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                    m_ConnectionPoint = null;
                    m_aEventSinkHelpers = null;
                }
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
            GC.SuppressFinalize(this);
        }
    }
    
    /// <summary>
    ///SecTemplateDlg Event Sink Helper. This class implements the event interface of the control.
    ///</summary>
    [TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class _ISecTemplateDlgEvents_SinkHelper : _ISecTemplateDlgEvents {
        
        /// <summary>
        /// One sink per handler, with only one delegate field set. The null checks drop the events
        /// this sink was not made for.
        /// </summary>
        public _ISecTemplateDlgEvents_OnOKEventHandler m_OnOKDelegate;
        
        public _ISecTemplateDlgEvents_OnCancelEventHandler m_OnCancelDelegate;
        
        public _ISecTemplateDlgEvents_OnInitDialogEventHandler m_OnInitDialogDelegate;

        /// <summary>
        /// 0 until the provider stores the cookie from Advise. Unadvise needs the stored value.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        ///REDIRECTION METHODS
        ///These methods are called by the Event the object we are Sinking. They in turn invoke the required delegate on the Event Handler.
        ///</summary>
        public void OnOK(object vData) {
            // Null unless this sink was made for OnOK.
            if ((m_OnOKDelegate != null)) {
                m_OnOKDelegate(vData);
            }
            return;
        }
        
        public void OnCancel(object vData) {
            // Null unless this sink was made for OnCancel.
            if ((m_OnCancelDelegate != null)) {
                m_OnCancelDelegate(vData);
            }
            return;
        }
        
        public void OnInitDialog(object vData) {
            // Null unless this sink was made for OnInitDialog.
            if ((m_OnInitDialogDelegate != null)) {
                m_OnInitDialogDelegate(vData);
            }
            return;
        }

        /// <summary>
        ///CONSTRUCTOR
        ///</summary>
        internal _ISecTemplateDlgEvents_SinkHelper() {
            // Internal, so only this assembly creates sinks. The provider sets the cookie and one
            // delegate after construction.
            m_dwCookie = 0;
            m_OnOKDelegate = null;
            m_OnCancelDelegate = null;
            m_OnInitDialogDelegate = null;
        }
    }
    
    /// <summary>
    ///The SecTemplateDlg_EventProvider class provides the Event Adding and Removing services for ISecTemplateDlgEvents.
    ///</summary>
    internal sealed partial class _ISecTemplateDlgEvents_EventProvider : _ISecTemplateDlgEvents_Event, System.IDisposable {
        
        /// <summary>
        ///PRIVATE MEMBERS
        ///</summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;

        /// <summary>
        /// Sinks currently advised for the security template dialog events, null together with
        /// m_ConnectionPoint.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;

        /// <summary>
        /// Created by Init on the first add and released when the last sink is removed.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        
        /// <summary>
        ///Init acquires the connection point for the default event interface.
        ///</summary>
        private void Init() {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint aConnectionPoint = default(System.Runtime.InteropServices.ComTypes.IConnectionPoint);
            // Identifier of the event interface requested. It has to name the interface
            // _ISecTemplateDlgEvents_SinkHelper implements.
            System.Guid ISecTemplateDlgEventsGUID = new System.Guid(new byte[] {212, 194, 26, 168, 134, 242, 210, 17, 173, 33, 0, 192, 79, 104, 3, 208});
            // A failure here surfaces as an exception and leaves both fields null.
            m_ConnectionPointContainer.FindConnectionPoint(ref(ISecTemplateDlgEventsGUID), out(aConnectionPoint));
            m_ConnectionPoint = aConnectionPoint;
            m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
        
        /// <summary>
        ///PUBLIC MEMBERS
        ///</summary>
        /// <summary>
        ///ADD _ISecTemplateDlgEvents_OnOKEventHandler
        ///</summary>
        public event _ISecTemplateDlgEvents_OnOKEventHandler OnOK { add {
            // Event registration services for the sink handling of the events.
            // When the event method "OnOK" is added, create a new sink for the event
            // and add the sink to the sink collection.
            // Call the Advise method of the Connection Point class to establish the connection between
            // the event and the sink method, finally keeping the cookie value returned.
            // 
            // Perform a check to see if the ConnectionPoint is Null, if its Null then call the Init method
            // to insitiate the ConnectionPoint.
            _ISecTemplateDlgEvents_SinkHelper aSink;
            int cookie;
            bool lockTaken = false;
            try {
                // Serializes adds and removes on this provider.
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                aSink = new _ISecTemplateDlgEvents_SinkHelper();
                cookie = 0;
                // Each handler gets its own sink and cookie. Duplicate adds give duplicate sinks.
                m_ConnectionPoint.Advise(aSink, out cookie);
                aSink.m_dwCookie = cookie;
                // Only m_OnOKDelegate is set, and remove_OnOK matches on it.
                aSink.m_OnOKDelegate = value;
                m_aEventSinkHelpers.Add(aSink);
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        ///REMOVE OnOKEventHandler
        ///</summary>
        remove {
            // Event registration services for the sink handling of the events.
            // When the event method "OnOK" is removed, traverse through the list of currently added sinks
            // to find the one associated with the event. Call the Unadvise method of the Connection Point 
            // class to relase the connection between the event and the sink method.
            // 
            // Perform a check to see if there is any sink added in the list, if its null then return.
            int count;
            int  index;
            _ISecTemplateDlgEvents_SinkHelper aSink;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((m_aEventSinkHelpers != null)) {
                    // Size before removal, used by the count > 1 test.
                    count = m_aEventSinkHelpers.Count;
                    for (index = 0; (index < count); index = (index + 1)) {
                        aSink = ((_ISecTemplateDlgEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                        // A null handler matches nothing. Only OnOK sinks are compared.
                        if (((aSink.m_OnOKDelegate != null) 
                                    && aSink.m_OnOKDelegate.Equals(value))) {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
                            // Other sinks remain, so the connection is kept.
                            if ((count > 1)) {
                                break;
                            }
                            // The last sink is gone, so the connection point is released until the
                            // next add.
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        } }
        
        /// <summary>
        ///ADD _ISecTemplateDlgEvents_OnCancelEventHandler
        ///</summary>
        public event _ISecTemplateDlgEvents_OnCancelEventHandler OnCancel { add {
            // Event registration services for the sink handling of the events.
            // When the event method "OnCancel" is added, create a new sink for the event
            // and add the sink to the sink collection.
            // Call the Advise method of the Connection Point class to establish the connection between
            // the event and the sink method, finally keeping the cookie value returned.
            // 
            // Perform a check to see if the ConnectionPoint is Null, if its Null then call the Init method
            // to insitiate the ConnectionPoint.
            _ISecTemplateDlgEvents_SinkHelper aSink;
            int cookie;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                aSink = new _ISecTemplateDlgEvents_SinkHelper();
                cookie = 0;
                // Same steps as add_OnOK. The sink is listed only after Advise succeeds.
                m_ConnectionPoint.Advise(aSink, out cookie);
                aSink.m_dwCookie = cookie;
                // Only m_OnCancelDelegate is set, and remove_OnCancel matches on it.
                aSink.m_OnCancelDelegate = value;
                m_aEventSinkHelpers.Add(aSink);
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        ///REMOVE OnCancel EventHandler
        ///</summary>
        remove {
            // Event registration services for the sink handling of the events.
            // When the event method "OnCancel" is removed, traverse through the list of currently added sinks
            // to find the one associated with the event. Call the Unadvise method of the Connection Point 
            // class to relase the connection between the event and the sink method.
            // 
            // Perform a check to see if there is any sink added in the list, if its null then return.
            int count;
            int  index;
            _ISecTemplateDlgEvents_SinkHelper aSink;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((m_aEventSinkHelpers != null)) {
                    count = m_aEventSinkHelpers.Count;
                    for (index = 0; (index < count); index = (index + 1)) {
                        aSink = ((_ISecTemplateDlgEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                        // Only sinks made by add_OnCancel can match, and one is removed per call.
                        if (((aSink.m_OnCancelDelegate != null) 
                                    && aSink.m_OnCancelDelegate.Equals(value))) {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
                            // Other sinks remain, so the connection is kept.
                            if ((count > 1)) {
                                break;
                            }
                            // This was the only sink, so the connection point is released.
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        } }
        
        /// <summary>
        ///ADD _ISecTemplateDlgEvents_OnInitDialogEventHandler
        ///</summary>
        public event _ISecTemplateDlgEvents_OnInitDialogEventHandler OnInitDialog { add {
            // Event registration services for the sink handling of the events.
            // When the event method "OnInitDialog" is added, create a new sink for the event
            // and add the sink to the sink collection.
            // Call the Advise method of the Connection Point class to establish the connection between
            // the event and the sink method, finally keeping the cookie value returned.
            // 
            // Perform a check to see if the ConnectionPoint is Null, if its Null then call the Init method
            // to insitiate the ConnectionPoint.
            _ISecTemplateDlgEvents_SinkHelper aSink;
            int cookie;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                aSink = new _ISecTemplateDlgEvents_SinkHelper();
                cookie = 0;
                // Same steps as add_OnOK. If Advise throws, nothing is listed.
                m_ConnectionPoint.Advise(aSink, out cookie);
                aSink.m_dwCookie = cookie;
                // Only m_OnInitDialogDelegate is set, and remove_OnInitDialog matches on it.
                aSink.m_OnInitDialogDelegate = value;
                m_aEventSinkHelpers.Add(aSink);
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        ///REMOVE OnInitDialog EventHandler
        ///</summary>
        remove {
            // Event registration services for the sink handling of the events.
            // When the event method "OnInitDialog" is removed, traverse through the list of currently added sinks
            // to find the one associated with the event. Call the Unadvise method of the Connection Point 
            // class to relase the connection between the event and the sink method.
            // 
            // Perform a check to see if there is any sink added in the list, if its null then return.
            int count;
            int  index;
            _ISecTemplateDlgEvents_SinkHelper aSink;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((m_aEventSinkHelpers != null)) {
                    count = m_aEventSinkHelpers.Count;
                    for (index = 0; (index < count); index = (index + 1)) {
                        aSink = ((_ISecTemplateDlgEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                        // Only sinks made by add_OnInitDialog can match.
                        if (((aSink.m_OnInitDialogDelegate != null) 
                                    && aSink.m_OnInitDialogDelegate.Equals(value))) {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
                            // Other sinks remain, so the connection is kept.
                            if ((count > 1)) {
                                break;
                            }
                            // The last sink is gone, so the connection point is released and both
                            // fields reset.
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        } }

        public _ISecTemplateDlgEvents_EventProvider(object container) {
            // The cast throws InvalidCastException if container is not an
            // IConnectionPointContainer. The connection is made later, on the first add.
            m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(container);
        }

        public void Dispose() {
            // Unadvises the sinks still subscribed and releases the connection point, then
            // suppresses the finalizer.
            int count;
            int index;
            _ISecTemplateDlgEvents_SinkHelper aSink;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((m_ConnectionPoint != null)) {
                    count = m_aEventSinkHelpers.Count;
                    for (index = 0; (index < count); index = (index + 1)) {
                        aSink = ((_ISecTemplateDlgEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                        m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
                    }
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                    m_ConnectionPoint = null;
                    m_aEventSinkHelpers = null;
                }
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
            GC.SuppressFinalize(this);
        }
    }
    
    /// <summary>
    ///SynchronizeDlg Event Sink Helper. This class implements the event interface of the control.
    ///</summary>
    [TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class _ISynchronizeDlgEvents_SinkHelper : _ISynchronizeDlgEvents {
        
        /// <summary>
        /// Only one of the three delegate fields is expected to be set per sink. The null checks
        /// drop the other events the connection point delivers.
        /// </summary>
        public _ISynchronizeDlgEvents_OnOKEventHandler m_OnOKDelegate;
        
        public _ISynchronizeDlgEvents_OnCancelEventHandler m_OnCancelDelegate;
        
        public _ISynchronizeDlgEvents_OnInitDialogEventHandler m_OnInitDialogDelegate;

        /// <summary>
        /// 0 until a cookie from Advise is stored here. Unadvise needs the stored value.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        ///REDIRECTION METHODS
        ///These methods are called by the Event the object we are Sinking. They in turn invoke the required delegate on the Event Handler.
        ///</summary>
        public void OnOK(object vData) {
            // Null unless this sink holds an OnOK handler.
            if ((m_OnOKDelegate != null)) {
                m_OnOKDelegate(vData);
            }
            return;
        }
        
        public void OnCancel(object vData) {
            // Null unless this sink holds an OnCancel handler.
            if ((m_OnCancelDelegate != null)) {
                m_OnCancelDelegate(vData);
            }
            return;
        }
        
        public void OnInitDialog(object vData) {
            // Null unless this sink holds an OnInitDialog handler.
            if ((m_OnInitDialogDelegate != null)) {
                m_OnInitDialogDelegate(vData);
            }
            return;
        }

        /// <summary>
        ///CONSTRUCTOR
        ///</summary>
        internal _ISynchronizeDlgEvents_SinkHelper() {
            // Internal, so only this assembly creates sinks. Every field starts empty.
            m_dwCookie = 0;
            m_OnOKDelegate = null;
            m_OnCancelDelegate = null;
            m_OnInitDialogDelegate = null;
        }
    }
}
