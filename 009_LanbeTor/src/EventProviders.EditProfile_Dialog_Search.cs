/*
 * Connects .NET event subscriptions to COM connection points for three dialog event interfaces,
 * and routes the COM callbacks back to the subscribed delegates. Each provider casts the object
 * given to its constructor to IConnectionPointContainer. On the first add it looks up its
 * connection point. For every handler added it then creates a new sink helper, advises it, and
 * keeps it in a list with its cookie. Removing a handler unadvises the first sink whose delegate
 * matches, and removing the last one or calling Dispose releases the connection point and clears
 * the list, so the next add starts over with a new lookup. Add, remove and Dispose on one provider
 * are serialized by locking the provider instance.
 */
namespace LanbeTor {
    /// <summary>
    /// EVENT PROVIDER CLASS FOR _IEditProfileDlgEvents
    /// </summary>
    internal sealed partial class _IEditProfileDlgEvents_EventProvider : _IEditProfileDlgEvents_Event, System.IDisposable {
        
        /// <summary>
        /// Container passed to the constructor. It is kept for the provider's whole life because
        /// Init asks it for the connection point again whenever a handler is added after the
        /// connection point has been released.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        
        /// <summary>
        /// One sink helper per added handler, in the order added. It is null before the first add
        /// and after the last remove or Dispose. Init and the release paths set it together with
        /// m_ConnectionPoint, so both are null or both non-null, which Dispose relies on when it
        /// reads Count after checking only m_ConnectionPoint.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        
        /// <summary>
        /// Connection point for this provider's event interface, or null while no subscription is
        /// active; each add accessor treats null as the signal to call Init.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        
        /// <summary>
        /// FUNCTION TO INITIALIZE THE OBJECT
        /// </summary>
        /// <returns>
        /// RETURNS VOID
        /// </returns>
        private void Init() {
            // Called only from the add accessors, with the provider lock held and only when
            // m_ConnectionPoint is null, so the lookup runs once per period of active
            // subscriptions.
            System.Runtime.InteropServices.ComTypes.IConnectionPoint tmpConnectionPoint = null;
            // These 16 bytes form the interface ID handed to FindConnectionPoint below; changing
            // any of them makes the container look up a different interface.
            System.Guid tmpEventGuid = new System.Guid(new byte[] {
                        63,
                        136,
                        106,
                        30,
                        200,
                        84,
                        210,
                        17,
                        166,
                        226,
                        0,
                        96,
                        8,
                        58,
                        148,
                        45});
            // The GUID goes by ref because FindConnectionPoint takes it that way. If the lookup
            // fails, the call throws before either field is assigned, so the provider stays
            // uninitialized and the exception reaches whoever called add.
            this.m_ConnectionPointContainer.FindConnectionPoint(ref tmpEventGuid, out tmpConnectionPoint);
            this.m_ConnectionPoint = tmpConnectionPoint;
            // A new list is created on every lookup, so sinks from an earlier period, which were
            // already unadvised, are never carried into the new one.
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
        
        /// <summary>
        /// FUNCTION TO ADD EVENT HANDLER FOR OnOK
        /// </summary>
        /// <returns>
        /// RETURNS VOID
        /// </returns>
        public event _IEditProfileDlgEvents_OnOKEventHandler OnOK { add {
            // Each added handler gets its own sink and its own Advise cookie, even when the same
            // delegate was already added; adding one handler twice yields two sinks in the list.
            try {
                // Locking the provider instance serializes this accessor with remove and Dispose,
                // so the null check, Init and the list update see both fields in a consistent
                // state.
                System.Threading.Monitor.Enter(this);
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _IEditProfileDlgEvents_SinkHelper tmpSinkHelper = new _IEditProfileDlgEvents_SinkHelper();
                int tmpCookie;
                // Advise returns the cookie that identifies this sink at the connection point, and
                // it is stored on the sink so remove and Dispose can pass it to Unadvise. If
                // Advise throws, the sink is never put in the list, so nothing refers to it
                // afterwards.
                this.m_ConnectionPoint.Advise(tmpSinkHelper, out tmpCookie);
                tmpSinkHelper.m_dwCookie = tmpCookie;
                // Only the OnOK field of this sink is set here, which ties the sink to exactly
                // this one handler and lets remove find it by that field.
                tmpSinkHelper.m_OnOKDelegate = value;
                // List order is add order, which decides which sink remove picks when the same
                // delegate was added more than once.
                this.m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// FUNCTION TO REMOVE EVENT HANDLER FOR OnOK
        /// </summary>
        /// <returns>
        /// RETURNS VOID
        /// </returns>
        remove {
            // Unadvises and drops the first sink whose OnOK delegate equals value. A handler that
            // was never added, or was added only for another event, matches nothing, and the call
            // changes nothing.
            try {
                System.Threading.Monitor.Enter(this);
                // The list is null before the first add and after the connection point is
                // released, so a remove in either state is a no-op rather than an error.
                if ((this.m_aEventSinkHelpers != null)) {
                    // The count is read once before the loop; every RemoveAt inside the loop is
                    // followed at once by break, so the shrunken list is never indexed with the
                    // old bound.
                    int tmpAdviseCount = this.m_aEventSinkHelpers.Count;
                    int tmpIndex = 0;
                    for (
                    ; (tmpIndex < tmpAdviseCount); 
                    tmpIndex = (tmpIndex + 1)) {
                        _IEditProfileDlgEvents_SinkHelper tmpSinkHelper = ((_IEditProfileDlgEvents_SinkHelper)(this.m_aEventSinkHelpers[tmpIndex]));
                        // Delegate equality compares target and method, so a new delegate built
                        // from the same method on the same object removes a sink added earlier.
                        // Sinks whose OnOK field is null belong to other events and are skipped.
                        if (((tmpSinkHelper.m_OnOKDelegate != null) 
                                    && tmpSinkHelper.m_OnOKDelegate.Equals(value))) {
                            this.m_aEventSinkHelpers.RemoveAt(tmpIndex);
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // tmpAdviseCount is the count before RemoveAt, so 1 means the list is
                            // now empty. Example: with one OnOK and one OnCancel handler the count
                            // is 2, so removing either keeps the connection point; removing the
                            // other one later sees 1 and releases it.
                            if ((tmpAdviseCount == 1)) {
                                // ReleaseComObject drops this wrapper's reference to the
                                // connection point. Both fields are then nulled together, so the
                                // next add calls Init and builds a new list.
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            // Only one sink is removed per call, so a delegate added twice needs
                            // two removes.
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        } }
        
        /// <summary>
        /// FUNCTION TO ADD EVENT HANDLER FOR OnCancel
        /// </summary>
        /// <returns>
        /// RETURNS VOID
        /// </returns>
        public event _IEditProfileDlgEvents_OnCancelEventHandler OnCancel { add {
            // Same path as the OnOK add: lazy Init under the lock, then a new sink per handler
            // with its own cookie.
            try {
                System.Threading.Monitor.Enter(this);
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _IEditProfileDlgEvents_SinkHelper tmpSinkHelper = new _IEditProfileDlgEvents_SinkHelper();
                int tmpCookie;
                // The cookie is stored on the sink only after Advise returns; remove and Dispose
                // need it to detach this sink.
                this.m_ConnectionPoint.Advise(tmpSinkHelper, out tmpCookie);
                tmpSinkHelper.m_dwCookie = tmpCookie;
                // Only the OnCancel field is set, so remove for OnCancel finds this sink and
                // removes for the other events skip it.
                tmpSinkHelper.m_OnCancelDelegate = value;
                this.m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// FUNCTION TO REMOVE EVENT HANDLER FOR OnCancel
        /// </summary>
        /// <returns>
        /// RETURNS VOID
        /// </returns>
        remove {
            // Unadvises the first sink whose OnCancel delegate equals value; no match, or a null
            // list, leaves everything as it was.
            try {
                System.Threading.Monitor.Enter(this);
                if ((this.m_aEventSinkHelpers != null)) {
                    int tmpAdviseCount = this.m_aEventSinkHelpers.Count;
                    int tmpIndex = 0;
                    for (
                    ; (tmpIndex < tmpAdviseCount); 
                    tmpIndex = (tmpIndex + 1)) {
                        _IEditProfileDlgEvents_SinkHelper tmpSinkHelper = ((_IEditProfileDlgEvents_SinkHelper)(this.m_aEventSinkHelpers[tmpIndex]));
                        // The null check skips sinks added for other events, whose OnCancel field
                        // was never set.
                        if (((tmpSinkHelper.m_OnCancelDelegate != null) 
                                    && tmpSinkHelper.m_OnCancelDelegate.Equals(value))) {
                            this.m_aEventSinkHelpers.RemoveAt(tmpIndex);
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // Compares the count taken before RemoveAt, so this branch runs only
                            // when the removed sink was the last one, whatever event it was for.
                            if ((tmpAdviseCount == 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        } }
        
        /// <summary>
        /// FUNCTION TO ADD EVENT HANDLER FOR OnInitDialog
        /// </summary>
        /// <returns>
        /// RETURNS VOID
        /// </returns>
        public event _IEditProfileDlgEvents_OnInitDialogEventHandler OnInitDialog { add {
            // Same path as the OnOK add, storing the handler in the OnInitDialog field of a new
            // sink.
            try {
                System.Threading.Monitor.Enter(this);
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _IEditProfileDlgEvents_SinkHelper tmpSinkHelper = new _IEditProfileDlgEvents_SinkHelper();
                int tmpCookie;
                // A failure here leaves the sink out of the list; if Init ran in this same call,
                // the connection point stays looked up with an empty list.
                this.m_ConnectionPoint.Advise(tmpSinkHelper, out tmpCookie);
                tmpSinkHelper.m_dwCookie = tmpCookie;
                tmpSinkHelper.m_OnInitDialogDelegate = value;
                this.m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// FUNCTION TO REMOVE EVENT HANDLER FOR OnInitDialog
        /// </summary>
        /// <returns>
        /// RETURNS VOID
        /// </returns>
        remove {
            // Unadvises the first sink whose OnInitDialog delegate equals value, then releases the
            // connection point if the list held only that sink.
            try {
                System.Threading.Monitor.Enter(this);
                if ((this.m_aEventSinkHelpers != null)) {
                    int tmpAdviseCount = this.m_aEventSinkHelpers.Count;
                    int tmpIndex = 0;
                    for (
                    ; (tmpIndex < tmpAdviseCount); 
                    tmpIndex = (tmpIndex + 1)) {
                        _IEditProfileDlgEvents_SinkHelper tmpSinkHelper = ((_IEditProfileDlgEvents_SinkHelper)(this.m_aEventSinkHelpers[tmpIndex]));
                        // Sinks for other events have a null OnInitDialog field and never match
                        // here.
                        if (((tmpSinkHelper.m_OnInitDialogDelegate != null) 
                                    && tmpSinkHelper.m_OnInitDialogDelegate.Equals(value))) {
                            this.m_aEventSinkHelpers.RemoveAt(tmpIndex);
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            if ((tmpAdviseCount == 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        } }
        
        /// <summary>
        /// FUNCTION TO ADD EVENT HANDLER FOR OnChange
        /// </summary>
        /// <returns>
        /// RETURNS VOID
        /// </returns>
        public event _IEditProfileDlgEvents_OnChangeEventHandler OnChange { add {
            // Same path as the OnOK add, storing the handler in the OnChange field of a new sink.
            try {
                System.Threading.Monitor.Enter(this);
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _IEditProfileDlgEvents_SinkHelper tmpSinkHelper = new _IEditProfileDlgEvents_SinkHelper();
                int tmpCookie;
                this.m_ConnectionPoint.Advise(tmpSinkHelper, out tmpCookie);
                tmpSinkHelper.m_dwCookie = tmpCookie;
                // Only the OnChange field is set, which ties the sink to this handler alone.
                tmpSinkHelper.m_OnChangeDelegate = value;
                this.m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// FUNCTION TO REMOVE EVENT HANDLER FOR OnChange
        /// </summary>
        /// <returns>
        /// RETURNS VOID
        /// </returns>
        remove {
            // Unadvises the first sink whose OnChange delegate equals value; later duplicates of
            // the same delegate stay subscribed.
            try {
                System.Threading.Monitor.Enter(this);
                if ((this.m_aEventSinkHelpers != null)) {
                    int tmpAdviseCount = this.m_aEventSinkHelpers.Count;
                    int tmpIndex = 0;
                    for (
                    ; (tmpIndex < tmpAdviseCount); 
                    tmpIndex = (tmpIndex + 1)) {
                        _IEditProfileDlgEvents_SinkHelper tmpSinkHelper = ((_IEditProfileDlgEvents_SinkHelper)(this.m_aEventSinkHelpers[tmpIndex]));
                        if (((tmpSinkHelper.m_OnChangeDelegate != null) 
                                    && tmpSinkHelper.m_OnChangeDelegate.Equals(value))) {
                            this.m_aEventSinkHelpers.RemoveAt(tmpIndex);
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // A count of 1 before removal means no sinks are left, so the
                            // connection point is released and both fields go back to null.
                            if ((tmpAdviseCount == 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        } }
        
        /// <summary>
        /// FUNCTION TO INITIALIZE THE OBJECT
        /// </summary>
        public _IEditProfileDlgEvents_EventProvider(object container) {
            // The cast throws InvalidCastException when container does not support
            // IConnectionPointContainer, so a bad argument shows up here, while the connection
            // point is looked up only on the first add.
            this.m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(container));
        }
        
        /// <summary>
        /// FUNCTION TO EXPLICITLY RELEASE OBJECTS
        /// </summary>
        /// <returns>
        /// RETURNS VOID
        /// </returns>
        public void Dispose() {
            // Unadvises the sinks still subscribed and releases the connection point, then
            // suppresses the finalizer.
            try {
                System.Threading.Monitor.Enter(this);
                // The null check makes a second Dispose, or a Dispose with nothing subscribed, do
                // nothing. m_aEventSinkHelpers is non-null whenever m_ConnectionPoint is, because
                // both are set and cleared together.
                if ((this.m_ConnectionPoint != null)) {
                    int tmpAdviseCount = this.m_aEventSinkHelpers.Count;
                    int tmpIndex = 0;
                    for (
                    ; (tmpIndex < tmpAdviseCount); 
                    tmpIndex = (tmpIndex + 1)) {
                        _IEditProfileDlgEvents_SinkHelper tmpSinkHelper = ((_IEditProfileDlgEvents_SinkHelper)(this.m_aEventSinkHelpers[tmpIndex]));
                        // Every remaining sink is unadvised with its own cookie, in add order,
                        // whatever event it was added for.
                        this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                    }
                    // After all sinks are detached the connection point is released and both
                    // fields are nulled, the same end state as removing the last handler.
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                    this.m_ConnectionPoint = null;
                    this.m_aEventSinkHelpers = null;
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
            // Runs after the lock is released, and also when there was nothing to release.
            System.GC.SuppressFinalize(this);
        }
    }
    /// <summary>
    /// _IDialogEvents_SinkHelper used by _IDialogEvents_EventProvider
    /// </summary>
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    public sealed class _IDialogEvents_SinkHelper : _IDialogEvents {
        
        /// <summary>
        /// Delegate invoked by OnOK. A sink made by the provider has exactly one of the four
        /// delegate fields set; the others keep the null from the constructor.
        /// </summary>
        public _IDialogEvents_OnOKEventHandler m_OnOKDelegate;
        
        public _IDialogEvents_OnCancelEventHandler m_OnCancelDelegate;
        
        public _IDialogEvents_OnInitDialogEventHandler m_OnInitDialogDelegate;
        
        public _IDialogEvents_OnChangeEventHandler m_OnChangeDelegate;
        
        /// <summary>
        /// Cookie returned by Advise, so the provider can Unadvise exactly this sink. It stays 0
        /// until the provider assigns it after Advise returns.
        /// </summary>
        public int m_dwCookie;
        
        /// <summary>
        /// FUNCTION TO PROCESS Event
        /// </summary>
        /// <returns>
        /// RETURNS VOID
        /// </returns>
        public void OnOK(object pSender) {
            // A connection point calls OnOK on every advised sink, including sinks made for other
            // events, and this null check turns those calls into no-ops. Example: with two OnOK
            // handlers and one OnChange handler, one OK notification reaches three sinks and runs
            // two delegates.
            if ((this.m_OnOKDelegate != null)) {
                this.m_OnOKDelegate(pSender);
            }
        }
        
        /// <summary>
        /// FUNCTION TO PROCESS Event
        /// </summary>
        /// <returns>
        /// RETURNS VOID
        /// </returns>
        public void OnCancel(object pSender) {
            // Runs the OnCancel delegate only on the sink created for it; other sinks ignore the
            // call.
            if ((this.m_OnCancelDelegate != null)) {
                this.m_OnCancelDelegate(pSender);
            }
        }
        
        /// <summary>
        /// FUNCTION TO PROCESS Event
        /// </summary>
        /// <returns>
        /// RETURNS VOID
        /// </returns>
        public void OnInitDialog(object pSender) {
            // Runs the OnInitDialog delegate only if this sink was created for that event.
            if ((this.m_OnInitDialogDelegate != null)) {
                this.m_OnInitDialogDelegate(pSender);
            }
        }
        
        /// <summary>
        /// FUNCTION TO PROCESS Event
        /// </summary>
        /// <returns>
        /// RETURNS VOID
        /// </returns>
        public void OnChange(object pSender, IManage.AttributeID aAttrID) {
            // The attribute ID from the source is passed through unchanged along with the sender.
            if ((this.m_OnChangeDelegate != null)) {
                this.m_OnChangeDelegate(pSender, aAttrID);
            }
        }
        
        /// <summary>
        /// FUNCTION TO INITIALIZE THE OBJECT
        /// </summary>
        internal _IDialogEvents_SinkHelper() {
            // All fields start cleared. The provider then sets the cookie after Advise and exactly
            // one delegate, so any field still null here means the sink ignores that event.
            this.m_dwCookie = 0;
            this.m_OnOKDelegate = null;
            this.m_OnCancelDelegate = null;
            this.m_OnInitDialogDelegate = null;
            this.m_OnChangeDelegate = null;
        }
    }
    /// <summary>
    /// EVENT PROVIDER CLASS FOR _IDialogEvents
    /// </summary>
    internal sealed partial class _IDialogEvents_EventProvider : _IDialogEvents_Event, System.IDisposable {
        
        /// <summary>
        /// Container from the constructor, asked for the connection point each time Init runs.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        
        /// <summary>
        /// Sinks in add order, each of type _IDialogEvents_SinkHelper. Null whenever
        /// m_ConnectionPoint is null, and Dispose relies on that pairing.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        
        /// <summary>
        /// Connection point for _IDialogEvents, or null between subscription periods; null makes
        /// the next add call Init.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        
        /// <summary>
        /// FUNCTION TO INITIALIZE THE OBJECT
        /// </summary>
        /// <returns>
        /// RETURNS VOID
        /// </returns>
        private void Init() {
            // Runs only under the provider lock when no connection point is held, from one of the
            // add accessors.
            System.Runtime.InteropServices.ComTypes.IConnectionPoint tmpConnectionPoint = null;
            // The 16 bytes build the interface ID passed to FindConnectionPoint; any change looks
            // up a different interface.
            System.Guid tmpEventGuid = new System.Guid(new byte[] {
                        116,
                        82,
                        176,
                        250,
                        81,
                        236,
                        210,
                        17,
                        173,
                        32,
                        0,
                        192,
                        79,
                        104,
                        3,
                        208});
            // On failure this throws before any field is set, so the provider remains
            // uninitialized and the next add tries again.
            this.m_ConnectionPointContainer.FindConnectionPoint(ref tmpEventGuid, out tmpConnectionPoint);
            this.m_ConnectionPoint = tmpConnectionPoint;
            // A new, empty list for the sinks of the new subscription period.
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
        
        /// <summary>
        /// FUNCTION TO ADD EVENT HANDLER FOR OnOK
        /// </summary>
        /// <returns>
        /// RETURNS VOID
        /// </returns>
        public event _IDialogEvents_OnOKEventHandler OnOK { add {
            // Each handler added gets a new sink and its own cookie; the same delegate added twice
            // gives two sinks, and each OK notification then runs it twice.
            try {
                System.Threading.Monitor.Enter(this);
                // A null connection point means either no add has happened yet or the last
                // subscription was released, and both cases need a new lookup.
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _IDialogEvents_SinkHelper tmpSinkHelper = new _IDialogEvents_SinkHelper();
                int tmpCookie;
                // Advise hands the sink to the connection point. The cookie and delegate are
                // stored only after it returns, and until then the sink's null checks make any
                // callback a no-op.
                this.m_ConnectionPoint.Advise(tmpSinkHelper, out tmpCookie);
                tmpSinkHelper.m_dwCookie = tmpCookie;
                // Only the OnOK field is set, so this sink responds to OK notifications alone.
                tmpSinkHelper.m_OnOKDelegate = value;
                // List position follows add order, which decides which sink remove takes first.
                this.m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// FUNCTION TO REMOVE EVENT HANDLER FOR OnOK
        /// </summary>
        /// <returns>
        /// RETURNS VOID
        /// </returns>
        remove {
            // Unadvises the first sink whose OnOK delegate equals value and drops it; unmatched or
            // repeated removes do nothing.
            try {
                System.Threading.Monitor.Enter(this);
                // A null list means nothing is subscribed, so there is nothing to remove.
                if ((this.m_aEventSinkHelpers != null)) {
                    int tmpAdviseCount = this.m_aEventSinkHelpers.Count;
                    int tmpIndex = 0;
                    for (
                    ; (tmpIndex < tmpAdviseCount); 
                    tmpIndex = (tmpIndex + 1)) {
                        _IDialogEvents_SinkHelper tmpSinkHelper = ((_IDialogEvents_SinkHelper)(this.m_aEventSinkHelpers[tmpIndex]));
                        // Skips sinks made for other events, whose OnOK field is null; Equals
                        // matches a delegate with the same target and method.
                        if (((tmpSinkHelper.m_OnOKDelegate != null) 
                                    && tmpSinkHelper.m_OnOKDelegate.Equals(value))) {
                            this.m_aEventSinkHelpers.RemoveAt(tmpIndex);
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // The count was taken before RemoveAt, so 1 here means the list is now
                            // empty and the connection point can go.
                            if ((tmpAdviseCount == 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            // Stops after the first match, leaving any later sink with the same
                            // delegate subscribed.
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        } }
        
        /// <summary>
        /// FUNCTION TO ADD EVENT HANDLER FOR OnCancel
        /// </summary>
        /// <returns>
        /// RETURNS VOID
        /// </returns>
        public event _IDialogEvents_OnCancelEventHandler OnCancel { add {
            // Same pattern as OnOK: lazy Init, then one new advised sink for this OnCancel
            // handler.
            try {
                System.Threading.Monitor.Enter(this);
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _IDialogEvents_SinkHelper tmpSinkHelper = new _IDialogEvents_SinkHelper();
                int tmpCookie;
                this.m_ConnectionPoint.Advise(tmpSinkHelper, out tmpCookie);
                tmpSinkHelper.m_dwCookie = tmpCookie;
                // The OnCancel field alone is set, tying this sink to one handler of one event.
                tmpSinkHelper.m_OnCancelDelegate = value;
                this.m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// FUNCTION TO REMOVE EVENT HANDLER FOR OnCancel
        /// </summary>
        /// <returns>
        /// RETURNS VOID
        /// </returns>
        remove {
            // Unadvises the first sink whose OnCancel delegate equals value; a null list or no
            // match leaves the state unchanged.
            try {
                System.Threading.Monitor.Enter(this);
                if ((this.m_aEventSinkHelpers != null)) {
                    int tmpAdviseCount = this.m_aEventSinkHelpers.Count;
                    int tmpIndex = 0;
                    for (
                    ; (tmpIndex < tmpAdviseCount); 
                    tmpIndex = (tmpIndex + 1)) {
                        _IDialogEvents_SinkHelper tmpSinkHelper = ((_IDialogEvents_SinkHelper)(this.m_aEventSinkHelpers[tmpIndex]));
                        if (((tmpSinkHelper.m_OnCancelDelegate != null) 
                                    && tmpSinkHelper.m_OnCancelDelegate.Equals(value))) {
                            this.m_aEventSinkHelpers.RemoveAt(tmpIndex);
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // Releases the connection point only when the removed sink was the
                            // last one in the list.
                            if ((tmpAdviseCount == 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        } }
        
        /// <summary>
        /// FUNCTION TO ADD EVENT HANDLER FOR OnInitDialog
        /// </summary>
        /// <returns>
        /// RETURNS VOID
        /// </returns>
        public event _IDialogEvents_OnInitDialogEventHandler OnInitDialog { add {
            // Same pattern as OnOK, for an OnInitDialog handler.
            try {
                System.Threading.Monitor.Enter(this);
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _IDialogEvents_SinkHelper tmpSinkHelper = new _IDialogEvents_SinkHelper();
                int tmpCookie;
                this.m_ConnectionPoint.Advise(tmpSinkHelper, out tmpCookie);
                tmpSinkHelper.m_dwCookie = tmpCookie;
                // Setting only OnInitDialog makes the sink ignore OK, Cancel and Change
                // notifications.
                tmpSinkHelper.m_OnInitDialogDelegate = value;
                this.m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// FUNCTION TO REMOVE EVENT HANDLER FOR OnInitDialog
        /// </summary>
        /// <returns>
        /// RETURNS VOID
        /// </returns>
        remove {
            // Unadvises the first sink whose OnInitDialog delegate equals value.
            try {
                System.Threading.Monitor.Enter(this);
                if ((this.m_aEventSinkHelpers != null)) {
                    int tmpAdviseCount = this.m_aEventSinkHelpers.Count;
                    int tmpIndex = 0;
                    for (
                    ; (tmpIndex < tmpAdviseCount); 
                    tmpIndex = (tmpIndex + 1)) {
                        _IDialogEvents_SinkHelper tmpSinkHelper = ((_IDialogEvents_SinkHelper)(this.m_aEventSinkHelpers[tmpIndex]));
                        if (((tmpSinkHelper.m_OnInitDialogDelegate != null) 
                                    && tmpSinkHelper.m_OnInitDialogDelegate.Equals(value))) {
                            this.m_aEventSinkHelpers.RemoveAt(tmpIndex);
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // A count of 1 before removal means the list is now empty, so both
                            // fields return to null.
                            if ((tmpAdviseCount == 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        } }
        
        /// <summary>
        /// FUNCTION TO ADD EVENT HANDLER FOR OnChange
        /// </summary>
        /// <returns>
        /// RETURNS VOID
        /// </returns>
        public event _IDialogEvents_OnChangeEventHandler OnChange { add {
            // Same pattern as OnOK, for an OnChange handler that also receives the attribute ID.
            try {
                System.Threading.Monitor.Enter(this);
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _IDialogEvents_SinkHelper tmpSinkHelper = new _IDialogEvents_SinkHelper();
                int tmpCookie;
                this.m_ConnectionPoint.Advise(tmpSinkHelper, out tmpCookie);
                tmpSinkHelper.m_dwCookie = tmpCookie;
                // Setting only OnChange means this sink forwards change notifications and ignores
                // the rest.
                tmpSinkHelper.m_OnChangeDelegate = value;
                this.m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// FUNCTION TO REMOVE EVENT HANDLER FOR OnChange
        /// </summary>
        /// <returns>
        /// RETURNS VOID
        /// </returns>
        remove {
            // Unadvises the first sink whose OnChange delegate equals value; one call removes at
            // most one sink.
            try {
                System.Threading.Monitor.Enter(this);
                if ((this.m_aEventSinkHelpers != null)) {
                    int tmpAdviseCount = this.m_aEventSinkHelpers.Count;
                    int tmpIndex = 0;
                    for (
                    ; (tmpIndex < tmpAdviseCount); 
                    tmpIndex = (tmpIndex + 1)) {
                        _IDialogEvents_SinkHelper tmpSinkHelper = ((_IDialogEvents_SinkHelper)(this.m_aEventSinkHelpers[tmpIndex]));
                        if (((tmpSinkHelper.m_OnChangeDelegate != null) 
                                    && tmpSinkHelper.m_OnChangeDelegate.Equals(value))) {
                            this.m_aEventSinkHelpers.RemoveAt(tmpIndex);
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // Count before removal; 1 means this was the last sink, so the
                            // connection point is released.
                            if ((tmpAdviseCount == 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        } }
        
        /// <summary>
        /// FUNCTION TO INITIALIZE THE OBJECT
        /// </summary>
        public _IDialogEvents_EventProvider(object container) {
            // Throws InvalidCastException if container does not support IConnectionPointContainer;
            // no connection point is looked up here.
            this.m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(container));
        }
        
        /// <summary>
        /// FUNCTION TO EXPLICITLY RELEASE OBJECTS
        /// </summary>
        /// <returns>
        /// RETURNS VOID
        /// </returns>
        public void Dispose() {
            // Unadvises the sinks still subscribed and releases the connection point, then
            // suppresses the finalizer.
            try {
                System.Threading.Monitor.Enter(this);
                // Does nothing when no connection point is held, which makes repeated Dispose
                // calls harmless.
                if ((this.m_ConnectionPoint != null)) {
                    int tmpAdviseCount = this.m_aEventSinkHelpers.Count;
                    int tmpIndex = 0;
                    for (
                    ; (tmpIndex < tmpAdviseCount); 
                    tmpIndex = (tmpIndex + 1)) {
                        _IDialogEvents_SinkHelper tmpSinkHelper = ((_IDialogEvents_SinkHelper)(this.m_aEventSinkHelpers[tmpIndex]));
                        // Each remaining sink is detached with its own cookie before the
                        // connection point itself is released.
                        this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                    }
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                    this.m_ConnectionPoint = null;
                    this.m_aEventSinkHelpers = null;
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
            // Called after the lock is released, on every Dispose path.
            System.GC.SuppressFinalize(this);
        }
    }
    /// <summary>
    /// _ISearchDlgEvents_SinkHelper used by _ISearchDlgEvents_EventProvider
    /// </summary>
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    public sealed class _ISearchDlgEvents_SinkHelper : _ISearchDlgEvents {
        
        /// <summary>
        /// OnOK delegate; set only on the sink created for an OnOK handler, null on all others.
        /// </summary>
        public _ISearchDlgEvents_OnOKEventHandler m_OnOKDelegate;
        
        public _ISearchDlgEvents_OnCancelEventHandler m_OnCancelDelegate;
        
        public _ISearchDlgEvents_OnInitDialogEventHandler m_OnInitDialogDelegate;
        
        public _ISearchDlgEvents_OnChangeEventHandler m_OnChangeDelegate;
        
        /// <summary>
        /// Cookie from Advise, passed back to Unadvise by remove and Dispose; 0 until assigned.
        /// </summary>
        public int m_dwCookie;
        
        /// <summary>
        /// FUNCTION TO PROCESS Event
        /// </summary>
        /// <returns>
        /// RETURNS VOID
        /// </returns>
        public void OnOK(object pSender) {
            // Every advised sink receives each notification, so the null check keeps sinks made
            // for other events from acting on it.
            if ((this.m_OnOKDelegate != null)) {
                this.m_OnOKDelegate(pSender);
            }
        }
        
        /// <summary>
        /// FUNCTION TO PROCESS Event
        /// </summary>
        /// <returns>
        /// RETURNS VOID
        /// </returns>
        public void OnCancel(object pSender) {
            // Runs the OnCancel delegate only on the sink created for it.
            if ((this.m_OnCancelDelegate != null)) {
                this.m_OnCancelDelegate(pSender);
            }
        }
        
        /// <summary>
        /// FUNCTION TO PROCESS Event
        /// </summary>
        /// <returns>
        /// RETURNS VOID
        /// </returns>
        public void OnInitDialog(object pSender) {
            // Runs the OnInitDialog delegate only on the sink created for it.
            if ((this.m_OnInitDialogDelegate != null)) {
                this.m_OnInitDialogDelegate(pSender);
            }
        }
        
        /// <summary>
        /// FUNCTION TO PROCESS Event
        /// </summary>
        /// <returns>
        /// RETURNS VOID
        /// </returns>
        public void OnChange(object pSender, IManage.AttributeID aAttrID) {
            // Forwards the sender and attribute ID unchanged, only on a sink created for OnChange.
            if ((this.m_OnChangeDelegate != null)) {
                this.m_OnChangeDelegate(pSender, aAttrID);
            }
        }
        
        /// <summary>
        /// FUNCTION TO INITIALIZE THE OBJECT
        /// </summary>
        internal _ISearchDlgEvents_SinkHelper() {
            // Starts with no cookie and no delegates; the provider fills in the cookie and one
            // delegate after Advise.
            this.m_dwCookie = 0;
            this.m_OnOKDelegate = null;
            this.m_OnCancelDelegate = null;
            this.m_OnInitDialogDelegate = null;
            this.m_OnChangeDelegate = null;
        }
    }
    /// <summary>
    /// EVENT PROVIDER CLASS FOR _ISearchDlgEvents
    /// </summary>
    internal sealed partial class _ISearchDlgEvents_EventProvider : _ISearchDlgEvents_Event, System.IDisposable {
        
        /// <summary>
        /// Container from the constructor, reused by Init after each release.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        
        /// <summary>
        /// Sinks in add order, each of type _ISearchDlgEvents_SinkHelper; null exactly when
        /// m_ConnectionPoint is null.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        
        /// <summary>
        /// Connection point for _ISearchDlgEvents, or null when no handler is subscribed.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        
        /// <summary>
        /// FUNCTION TO INITIALIZE THE OBJECT
        /// </summary>
        /// <returns>
        /// RETURNS VOID
        /// </returns>
        private void Init() {
            // Runs only from an add accessor, under the lock, while no connection point is held.
            System.Runtime.InteropServices.ComTypes.IConnectionPoint tmpConnectionPoint = null;
            // The 16 bytes build the interface ID for FindConnectionPoint; any change looks up a
            // different interface.
            System.Guid tmpEventGuid = new System.Guid(new byte[] {
                        187,
                        81,
                        12,
                        116,
                        55,
                        72,
                        210,
                        17,
                        166,
                        221,
                        0,
                        96,
                        8,
                        58,
                        148,
                        45});
            // If the lookup throws, neither field is assigned, so the next add retries Init.
            this.m_ConnectionPointContainer.FindConnectionPoint(ref tmpEventGuid, out tmpConnectionPoint);
            this.m_ConnectionPoint = tmpConnectionPoint;
            // A new list for the sinks of the new subscription period.
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
        
        /// <summary>
        /// FUNCTION TO ADD EVENT HANDLER FOR OnOK
        /// </summary>
        /// <returns>
        /// RETURNS VOID
        /// </returns>
        public event _ISearchDlgEvents_OnOKEventHandler OnOK { add {
            // Each handler added gets a separate sink and cookie, and duplicates are not merged.
            try {
                System.Threading.Monitor.Enter(this);
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _ISearchDlgEvents_SinkHelper tmpSinkHelper = new _ISearchDlgEvents_SinkHelper();
                int tmpCookie;
                // Advise must succeed before the sink is stored; if it throws, the list is
                // unchanged.
                this.m_ConnectionPoint.Advise(tmpSinkHelper, out tmpCookie);
                tmpSinkHelper.m_dwCookie = tmpCookie;
                // Only OnOK is set, so this sink forwards OK notifications only.
                tmpSinkHelper.m_OnOKDelegate = value;
                this.m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// FUNCTION TO REMOVE EVENT HANDLER FOR OnOK
        /// </summary>
        /// <returns>
        /// RETURNS VOID
        /// </returns>
        remove {
            // Unadvises the first sink whose OnOK delegate equals value; nothing happens when
            // nothing matches or the list is null.
            try {
                System.Threading.Monitor.Enter(this);
                if ((this.m_aEventSinkHelpers != null)) {
                    int tmpAdviseCount = this.m_aEventSinkHelpers.Count;
                    int tmpIndex = 0;
                    for (
                    ; (tmpIndex < tmpAdviseCount); 
                    tmpIndex = (tmpIndex + 1)) {
                        _ISearchDlgEvents_SinkHelper tmpSinkHelper = ((_ISearchDlgEvents_SinkHelper)(this.m_aEventSinkHelpers[tmpIndex]));
                        if (((tmpSinkHelper.m_OnOKDelegate != null) 
                                    && tmpSinkHelper.m_OnOKDelegate.Equals(value))) {
                            this.m_aEventSinkHelpers.RemoveAt(tmpIndex);
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // The pre-removal count of 1 marks the last sink, which triggers
                            // releasing the connection point.
                            if ((tmpAdviseCount == 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        } }
        
        /// <summary>
        /// FUNCTION TO ADD EVENT HANDLER FOR OnCancel
        /// </summary>
        /// <returns>
        /// RETURNS VOID
        /// </returns>
        public event _ISearchDlgEvents_OnCancelEventHandler OnCancel { add {
            // Same add pattern, storing an OnCancel handler in a new sink.
            try {
                System.Threading.Monitor.Enter(this);
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _ISearchDlgEvents_SinkHelper tmpSinkHelper = new _ISearchDlgEvents_SinkHelper();
                int tmpCookie;
                this.m_ConnectionPoint.Advise(tmpSinkHelper, out tmpCookie);
                tmpSinkHelper.m_dwCookie = tmpCookie;
                // Only OnCancel is set on this sink.
                tmpSinkHelper.m_OnCancelDelegate = value;
                this.m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// FUNCTION TO REMOVE EVENT HANDLER FOR OnCancel
        /// </summary>
        /// <returns>
        /// RETURNS VOID
        /// </returns>
        remove {
            // Unadvises the first sink whose OnCancel delegate equals value.
            try {
                System.Threading.Monitor.Enter(this);
                if ((this.m_aEventSinkHelpers != null)) {
                    int tmpAdviseCount = this.m_aEventSinkHelpers.Count;
                    int tmpIndex = 0;
                    for (
                    ; (tmpIndex < tmpAdviseCount); 
                    tmpIndex = (tmpIndex + 1)) {
                        _ISearchDlgEvents_SinkHelper tmpSinkHelper = ((_ISearchDlgEvents_SinkHelper)(this.m_aEventSinkHelpers[tmpIndex]));
                        if (((tmpSinkHelper.m_OnCancelDelegate != null) 
                                    && tmpSinkHelper.m_OnCancelDelegate.Equals(value))) {
                            this.m_aEventSinkHelpers.RemoveAt(tmpIndex);
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // Releases the connection point once the last sink of any event is
                            // gone.
                            if ((tmpAdviseCount == 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        } }
        
        /// <summary>
        /// FUNCTION TO ADD EVENT HANDLER FOR OnInitDialog
        /// </summary>
        /// <returns>
        /// RETURNS VOID
        /// </returns>
        public event _ISearchDlgEvents_OnInitDialogEventHandler OnInitDialog { add {
            // Same add pattern, storing an OnInitDialog handler in a new sink.
            try {
                System.Threading.Monitor.Enter(this);
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _ISearchDlgEvents_SinkHelper tmpSinkHelper = new _ISearchDlgEvents_SinkHelper();
                int tmpCookie;
                this.m_ConnectionPoint.Advise(tmpSinkHelper, out tmpCookie);
                tmpSinkHelper.m_dwCookie = tmpCookie;
                // Only OnInitDialog is set on this sink.
                tmpSinkHelper.m_OnInitDialogDelegate = value;
                this.m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// FUNCTION TO REMOVE EVENT HANDLER FOR OnInitDialog
        /// </summary>
        /// <returns>
        /// RETURNS VOID
        /// </returns>
        remove {
            // Unadvises the first sink whose OnInitDialog delegate equals value.
            try {
                System.Threading.Monitor.Enter(this);
                if ((this.m_aEventSinkHelpers != null)) {
                    int tmpAdviseCount = this.m_aEventSinkHelpers.Count;
                    int tmpIndex = 0;
                    for (
                    ; (tmpIndex < tmpAdviseCount); 
                    tmpIndex = (tmpIndex + 1)) {
                        _ISearchDlgEvents_SinkHelper tmpSinkHelper = ((_ISearchDlgEvents_SinkHelper)(this.m_aEventSinkHelpers[tmpIndex]));
                        if (((tmpSinkHelper.m_OnInitDialogDelegate != null) 
                                    && tmpSinkHelper.m_OnInitDialogDelegate.Equals(value))) {
                            this.m_aEventSinkHelpers.RemoveAt(tmpIndex);
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // Count before removal; 1 means the list is now empty.
                            if ((tmpAdviseCount == 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        } }
        
        /// <summary>
        /// FUNCTION TO ADD EVENT HANDLER FOR OnChange
        /// </summary>
        /// <returns>
        /// RETURNS VOID
        /// </returns>
        public event _ISearchDlgEvents_OnChangeEventHandler OnChange { add {
            // Same add pattern, storing an OnChange handler in a new sink.
            try {
                System.Threading.Monitor.Enter(this);
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _ISearchDlgEvents_SinkHelper tmpSinkHelper = new _ISearchDlgEvents_SinkHelper();
                int tmpCookie;
                this.m_ConnectionPoint.Advise(tmpSinkHelper, out tmpCookie);
                tmpSinkHelper.m_dwCookie = tmpCookie;
                // Only OnChange is set, so this sink forwards change notifications with their
                // attribute ID.
                tmpSinkHelper.m_OnChangeDelegate = value;
                this.m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// FUNCTION TO REMOVE EVENT HANDLER FOR OnChange
        /// </summary>
        /// <returns>
        /// RETURNS VOID
        /// </returns>
        remove {
            // Unadvises the first sink whose OnChange delegate equals value; duplicates need one
            // remove each.
            try {
                System.Threading.Monitor.Enter(this);
                if ((this.m_aEventSinkHelpers != null)) {
                    int tmpAdviseCount = this.m_aEventSinkHelpers.Count;
                    int tmpIndex = 0;
                    for (
                    ; (tmpIndex < tmpAdviseCount); 
                    tmpIndex = (tmpIndex + 1)) {
                        _ISearchDlgEvents_SinkHelper tmpSinkHelper = ((_ISearchDlgEvents_SinkHelper)(this.m_aEventSinkHelpers[tmpIndex]));
                        if (((tmpSinkHelper.m_OnChangeDelegate != null) 
                                    && tmpSinkHelper.m_OnChangeDelegate.Equals(value))) {
                            this.m_aEventSinkHelpers.RemoveAt(tmpIndex);
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // Releases the connection point when the removed sink was the only one
                            // left.
                            if ((tmpAdviseCount == 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        } }
        
        /// <summary>
        /// FUNCTION TO INITIALIZE THE OBJECT
        /// </summary>
        public _ISearchDlgEvents_EventProvider(object container) {
            // Throws InvalidCastException if container does not support IConnectionPointContainer.
            this.m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(container));
        }
        
        /// <summary>
        /// FUNCTION TO EXPLICITLY RELEASE OBJECTS
        /// </summary>
        /// <returns>
        /// RETURNS VOID
        /// </returns>
        public void Dispose() {
            // Unadvises the sinks still subscribed and releases the connection point, then
            // suppresses the finalizer.
            try {
                System.Threading.Monitor.Enter(this);
                // Skipped when nothing is subscribed, so calling Dispose again is harmless.
                if ((this.m_ConnectionPoint != null)) {
                    int tmpAdviseCount = this.m_aEventSinkHelpers.Count;
                    int tmpIndex = 0;
                    for (
                    ; (tmpIndex < tmpAdviseCount); 
                    tmpIndex = (tmpIndex + 1)) {
                        _ISearchDlgEvents_SinkHelper tmpSinkHelper = ((_ISearchDlgEvents_SinkHelper)(this.m_aEventSinkHelpers[tmpIndex]));
                        // Detaches each remaining sink by its cookie before the connection point
                        // is released.
                        this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                    }
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                    this.m_ConnectionPoint = null;
                    this.m_aEventSinkHelpers = null;
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
            // Runs after the lock is released, whether or not anything was released.
            System.GC.SuppressFinalize(this);
        }
    }
}
