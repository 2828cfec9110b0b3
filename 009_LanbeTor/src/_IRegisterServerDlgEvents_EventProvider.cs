/*
 * Connects .NET handlers to COM callbacks of the _IRegisterServerDlgEvents source interface.
 * _IRegisterServerDlgEvents_SinkHelper implements that interface and passes each of its eight
 * callbacks to one matching delegate field. It does nothing when that field is null.
 * _IRegisterServerDlgEvents_EventProvider creates one sink helper per handler added and advises it
 * on a connection point. That connection point is found lazily through the container given to its
 * constructor, and the provider keeps the helpers with their cookies in a list. Removing the last
 * helper or calling Dispose unadvises and releases the connection point, and add, remove and
 * Dispose all lock the provider instance.
 */
namespace LanbeTor
{
    using System;
    using System.Runtime.InteropServices;
    using System.Collections;

    /// <summary>
    /// With no class interface generated, COM reaches this object only through
    /// _IRegisterServerDlgEvents. FHidden marks the type as hidden in type-library browsing.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class _IRegisterServerDlgEvents_SinkHelper : _IRegisterServerDlgEvents
    {
        /// <summary>
        /// The delegate fields are public so the provider can set them directly. Each add in the
        /// provider below assigns only the field for its own event.
        /// </summary>
        public _IRegisterServerDlgEvents_OnOKEventHandler m_OnOKDelegate;

        public _IRegisterServerDlgEvents_OnCancelEventHandler m_OnCancelDelegate;

        public _IRegisterServerDlgEvents_OnInitDialogEventHandler m_OnInitDialogDelegate;

        public _IRegisterServerDlgEvents_OnAddEventHandler m_OnAddDelegate;

        public _IRegisterServerDlgEvents_OnDeleteEventHandler m_OnDeleteDelegate;

        public _IRegisterServerDlgEvents_OnLogonEventHandler m_OnLogonDelegate;

        public _IRegisterServerDlgEvents_OnLogoffEventHandler m_OnLogoffDelegate;

        public _IRegisterServerDlgEvents_OnPropertiesEventHandler m_OnPropertiesDelegate;

        /// <summary>
        /// Holds the cookie that Advise returns in the provider's add. Remove and Dispose pass it
        /// back to Unadvise.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// The constructor is internal, so instances come from this assembly, such as the
        /// provider's add accessors. All fields start null or zero, so a helper does nothing until
        /// a delegate is assigned.
        /// </summary>
        internal _IRegisterServerDlgEvents_SinkHelper()
        {
            m_dwCookie = 0;
            m_OnOKDelegate = null;
            m_OnCancelDelegate = null;
            m_OnInitDialogDelegate = null;
            m_OnAddDelegate = null;
            m_OnDeleteDelegate = null;
            m_OnLogonDelegate = null;
            m_OnLogoffDelegate = null;
            m_OnPropertiesDelegate = null;
        }

        public void OnOK(System.Object source)
        {
            // A helper made by the provider holds one delegate, so on any callback for another
            // event this test is false and the call is dropped.
            if (null != m_OnOKDelegate)
            {
                m_OnOKDelegate(source);
            }
        }

        public void OnCancel(System.Object source)
        {
            if (null != m_OnCancelDelegate)
            {
                m_OnCancelDelegate(source);
            }
        }

        public void OnInitDialog(System.Object source)
        {
            if (null != m_OnInitDialogDelegate)
            {
                m_OnInitDialogDelegate(source);
            }
        }

        /// <summary>
        /// This and the next four callbacks pass a string instead of a source object. The value
        /// reaches the handler as received, null included.
        /// </summary>
        public void OnAdd(string value)
        {
            if (null != m_OnAddDelegate)
            {
                m_OnAddDelegate(value);
            }
        }

        public void OnDelete(string value)
        {
            if (null != m_OnDeleteDelegate)
            {
                m_OnDeleteDelegate(value);
            }
        }

        public void OnLogon(string value)
        {
            if (null != m_OnLogonDelegate)
            {
                m_OnLogonDelegate(value);
            }
        }

        public void OnLogoff(string value)
        {
            if (null != m_OnLogoffDelegate)
            {
                m_OnLogoffDelegate(value);
            }
        }

        public void OnProperties(string value)
        {
            // As with every callback here, an exception thrown by the handler propagates out of
            // this method to its caller.
            if (null != m_OnPropertiesDelegate)
            {
                m_OnPropertiesDelegate(value);
            }
        }
    }

    internal sealed partial class _IRegisterServerDlgEvents_EventProvider : _IRegisterServerDlgEvents_Event, IDisposable
    {
        /// <summary>
        /// Set once by the constructor and kept. Init asks it for the connection point whenever
        /// m_ConnectionPoint is null.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;

        /// <summary>
        /// Holds the helpers of all eight events together, in add order. It is set and cleared in
        /// the same steps as m_ConnectionPoint.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;

        /// <summary>
        /// Shared by every event of this provider. It is null before the first add and after the
        /// last remove or Dispose.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

        public _IRegisterServerDlgEvents_EventProvider(object connectionPointContainerObject)
        {
            // An argument that is not a connection point container fails here with
            // InvalidCastException, before any handler is added.
            m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)connectionPointContainerObject;
        }

        private void Init()
        {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint temp = null;
            // Fixed identifier of the event interface whose connection point FindConnectionPoint
            // is asked for.
            System.Guid g = new System.Guid(new byte[] { 11, 222, 8, 127, 59, 197, 211, 17, 170, 133, 0, 192, 79, 104, 3, 209 });
            m_ConnectionPointContainer.FindConnectionPoint(ref g, out temp);
            m_ConnectionPoint = temp;
            // Creating the list here keeps the rule that the list and the connection point are
            // both set or both null.
            m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        /// <summary>
        /// Each add advises a separate sink. N handlers on OnOK therefore mean N sinks and N
        /// cookies on the connection point.
        /// </summary>
        public event _IRegisterServerDlgEvents_OnOKEventHandler OnOK { add
        {
            // The helper is created before taking the lock; only the lookup, Advise and the list
            // update need serializing.
            _IRegisterServerDlgEvents_SinkHelper _SinkHelper = new _IRegisterServerDlgEvents_SinkHelper();
            lock (this)
            {
                // Lazy lookup: the first add of any event, or the first add after the connection
                // point was released, runs Init.
                if (null == m_ConnectionPoint)
                {
                    Init();
                }
                int cookie = 0;
                // The cookie is written into the helper before it enters the list, so every listed
                // helper carries its cookie. If Advise throws, the helper is not listed.
                m_ConnectionPoint.Advise(_SinkHelper, out cookie);
                _SinkHelper.m_dwCookie = cookie;
                _SinkHelper.m_OnOKDelegate = value;
                m_aEventSinkHelpers.Add(_SinkHelper);
            }
        }

        // The search stops at the first match. Removing an unknown handler, or removing after
        // Dispose when the list is null, changes nothing.
        remove
        {
            lock (this)
            {
                if (null != m_aEventSinkHelpers)
                {
                    // Example: with helpers [OnOK A, OnAdd B], removing A reads limit 2 and
                    // matches at i = 0. It unadvises A's cookie and keeps B listed, and the
                    // connection point stays held.
                    int limit = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < limit; i++)
                    {
                        _IRegisterServerDlgEvents_SinkHelper _SinkHelper = (_IRegisterServerDlgEvents_SinkHelper)m_aEventSinkHelpers[i];

                        // Only a helper whose OnOK field was assigned can match. Delegate equality
                        // compares target and method.
                        if (null != _SinkHelper.m_OnOKDelegate && value.Equals(_SinkHelper.m_OnOKDelegate))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(_SinkHelper.m_dwCookie);
                            // 1 == limit uses the count taken before RemoveAt, so it is true
                            // exactly when the list is now empty.
                            if (1 == limit)
                            {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }

                            // Needed, because after RemoveAt the list is one shorter than limit,
                            // and going on would index past its end.
                            break;
                        }
                    }
                }
            }
        } }

        /// <summary>
        /// Same pattern as OnOK, using m_OnCancelDelegate. It shares the one list and connection
        /// point with the other seven events.
        /// </summary>
        public event _IRegisterServerDlgEvents_OnCancelEventHandler OnCancel { add
        {
            _IRegisterServerDlgEvents_SinkHelper _SinkHelper = new _IRegisterServerDlgEvents_SinkHelper();
            lock (this)
            {
                if (null == m_ConnectionPoint)
                {
                    Init();
                }
                int cookie = 0;
                m_ConnectionPoint.Advise(_SinkHelper, out cookie);
                _SinkHelper.m_dwCookie = cookie;
                _SinkHelper.m_OnCancelDelegate = value;
                m_aEventSinkHelpers.Add(_SinkHelper);
            }
        }

        remove
        {
            lock (this)
            {
                if (null != m_aEventSinkHelpers)
                {
                    int limit = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < limit; i++)
                    {
                        _IRegisterServerDlgEvents_SinkHelper _SinkHelper = (_IRegisterServerDlgEvents_SinkHelper)m_aEventSinkHelpers[i];

                        if (null != _SinkHelper.m_OnCancelDelegate && value.Equals(_SinkHelper.m_OnCancelDelegate))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(_SinkHelper.m_dwCookie);
                            // While a helper for any other event remains, this test is false and
                            // the connection point stays held.
                            if (1 == limit)
                            {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }

                            break;
                        }
                    }
                }
            }
        } }

        /// <summary>
        /// Same pattern, using m_OnInitDialogDelegate. Like OnOK and OnCancel, its handlers receive
        /// the source object from the sink.
        /// </summary>
        public event _IRegisterServerDlgEvents_OnInitDialogEventHandler OnInitDialog { add
        {
            _IRegisterServerDlgEvents_SinkHelper _SinkHelper = new _IRegisterServerDlgEvents_SinkHelper();
            lock (this)
            {
                if (null == m_ConnectionPoint)
                {
                    Init();
                }
                int cookie = 0;
                m_ConnectionPoint.Advise(_SinkHelper, out cookie);
                _SinkHelper.m_dwCookie = cookie;
                _SinkHelper.m_OnInitDialogDelegate = value;
                m_aEventSinkHelpers.Add(_SinkHelper);
            }
        }

        remove
        {
            lock (this)
            {
                if (null != m_aEventSinkHelpers)
                {
                    int limit = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < limit; i++)
                    {
                        _IRegisterServerDlgEvents_SinkHelper _SinkHelper = (_IRegisterServerDlgEvents_SinkHelper)m_aEventSinkHelpers[i];

                        if (null != _SinkHelper.m_OnInitDialogDelegate && value.Equals(_SinkHelper.m_OnInitDialogDelegate))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(_SinkHelper.m_dwCookie);
                            if (1 == limit)
                            {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }

                            break;
                        }
                    }
                }
            }
        } }

        /// <summary>
        /// Same pattern, using m_OnAddDelegate. Handlers here receive the string that the sink's
        /// OnAdd gets.
        /// </summary>
        public event _IRegisterServerDlgEvents_OnAddEventHandler OnAdd { add
        {
            _IRegisterServerDlgEvents_SinkHelper _SinkHelper = new _IRegisterServerDlgEvents_SinkHelper();
            lock (this)
            {
                if (null == m_ConnectionPoint)
                {
                    Init();
                }
                int cookie = 0;
                m_ConnectionPoint.Advise(_SinkHelper, out cookie);
                _SinkHelper.m_dwCookie = cookie;
                _SinkHelper.m_OnAddDelegate = value;
                m_aEventSinkHelpers.Add(_SinkHelper);
            }
        }

        remove
        {
            lock (this)
            {
                if (null != m_aEventSinkHelpers)
                {
                    int limit = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < limit; i++)
                    {
                        _IRegisterServerDlgEvents_SinkHelper _SinkHelper = (_IRegisterServerDlgEvents_SinkHelper)m_aEventSinkHelpers[i];

                        if (null != _SinkHelper.m_OnAddDelegate && value.Equals(_SinkHelper.m_OnAddDelegate))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            // The helper is already out of the list when Unadvise runs. If
                            // Unadvise throws, the list no longer holds it.
                            m_ConnectionPoint.Unadvise(_SinkHelper.m_dwCookie);
                            if (1 == limit)
                            {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }

                            break;
                        }
                    }
                }
            }
        } }

        /// <summary>
        /// Same pattern, using m_OnDeleteDelegate and a string argument.
        /// </summary>
        public event _IRegisterServerDlgEvents_OnDeleteEventHandler OnDelete { add
        {
            _IRegisterServerDlgEvents_SinkHelper _SinkHelper = new _IRegisterServerDlgEvents_SinkHelper();
            lock (this)
            {
                if (null == m_ConnectionPoint)
                {
                    Init();
                }
                int cookie = 0;
                m_ConnectionPoint.Advise(_SinkHelper, out cookie);
                _SinkHelper.m_dwCookie = cookie;
                _SinkHelper.m_OnDeleteDelegate = value;
                m_aEventSinkHelpers.Add(_SinkHelper);
            }
        }

        remove
        {
            lock (this)
            {
                if (null != m_aEventSinkHelpers)
                {
                    int limit = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < limit; i++)
                    {
                        _IRegisterServerDlgEvents_SinkHelper _SinkHelper = (_IRegisterServerDlgEvents_SinkHelper)m_aEventSinkHelpers[i];

                        if (null != _SinkHelper.m_OnDeleteDelegate && value.Equals(_SinkHelper.m_OnDeleteDelegate))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(_SinkHelper.m_dwCookie);
                            if (1 == limit)
                            {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }

                            break;
                        }
                    }
                }
            }
        } }

        /// <summary>
        /// Same pattern, using m_OnLogonDelegate and a string argument.
        /// </summary>
        public event _IRegisterServerDlgEvents_OnLogonEventHandler OnLogon { add
        {
            _IRegisterServerDlgEvents_SinkHelper _SinkHelper = new _IRegisterServerDlgEvents_SinkHelper();
            lock (this)
            {
                if (null == m_ConnectionPoint)
                {
                    Init();
                }
                int cookie = 0;
                m_ConnectionPoint.Advise(_SinkHelper, out cookie);
                _SinkHelper.m_dwCookie = cookie;
                _SinkHelper.m_OnLogonDelegate = value;
                m_aEventSinkHelpers.Add(_SinkHelper);
            }
        }

        remove
        {
            lock (this)
            {
                if (null != m_aEventSinkHelpers)
                {
                    int limit = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < limit; i++)
                    {
                        _IRegisterServerDlgEvents_SinkHelper _SinkHelper = (_IRegisterServerDlgEvents_SinkHelper)m_aEventSinkHelpers[i];

                        if (null != _SinkHelper.m_OnLogonDelegate && value.Equals(_SinkHelper.m_OnLogonDelegate))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(_SinkHelper.m_dwCookie);
                            if (1 == limit)
                            {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }

                            break;
                        }
                    }
                }
            }
        } }

        /// <summary>
        /// Same pattern, using m_OnLogoffDelegate and a string argument.
        /// </summary>
        public event _IRegisterServerDlgEvents_OnLogoffEventHandler OnLogoff { add
        {
            _IRegisterServerDlgEvents_SinkHelper _SinkHelper = new _IRegisterServerDlgEvents_SinkHelper();
            lock (this)
            {
                if (null == m_ConnectionPoint)
                {
                    Init();
                }
                int cookie = 0;
                m_ConnectionPoint.Advise(_SinkHelper, out cookie);
                _SinkHelper.m_dwCookie = cookie;
                _SinkHelper.m_OnLogoffDelegate = value;
                m_aEventSinkHelpers.Add(_SinkHelper);
            }
        }

        remove
        {
            lock (this)
            {
                if (null != m_aEventSinkHelpers)
                {
                    int limit = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < limit; i++)
                    {
                        _IRegisterServerDlgEvents_SinkHelper _SinkHelper = (_IRegisterServerDlgEvents_SinkHelper)m_aEventSinkHelpers[i];

                        if (null != _SinkHelper.m_OnLogoffDelegate && value.Equals(_SinkHelper.m_OnLogoffDelegate))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(_SinkHelper.m_dwCookie);
                            if (1 == limit)
                            {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }

                            break;
                        }
                    }
                }
            }
        } }

        /// <summary>
        /// Same pattern, using m_OnPropertiesDelegate and a string argument.
        /// </summary>
        public event _IRegisterServerDlgEvents_OnPropertiesEventHandler OnProperties { add
        {
            _IRegisterServerDlgEvents_SinkHelper _SinkHelper = new _IRegisterServerDlgEvents_SinkHelper();
            lock (this)
            {
                if (null == m_ConnectionPoint)
                {
                    Init();
                }
                int cookie = 0;
                m_ConnectionPoint.Advise(_SinkHelper, out cookie);
                _SinkHelper.m_dwCookie = cookie;
                _SinkHelper.m_OnPropertiesDelegate = value;
                m_aEventSinkHelpers.Add(_SinkHelper);
            }
        }

        remove
        {
            lock (this)
            {
                if (null != m_aEventSinkHelpers)
                {
                    int limit = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < limit; i++)
                    {
                        _IRegisterServerDlgEvents_SinkHelper _SinkHelper = (_IRegisterServerDlgEvents_SinkHelper)m_aEventSinkHelpers[i];

                        if (null != _SinkHelper.m_OnPropertiesDelegate && value.Equals(_SinkHelper.m_OnPropertiesDelegate))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(_SinkHelper.m_dwCookie);
                            if (1 == limit)
                            {
                                // After the release, the next add of any event runs Init and looks
                                // the connection point up again.
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }

                            break;
                        }
                    }
                }
            }
        } }

        /// <summary>
        /// Unadvises the sinks still subscribed and releases the connection point, then suppresses
        /// the finalizer.
        /// </summary>
        public void Dispose()
        {
            // Takes the same lock as add and remove, so the list cannot change while it is walked.
            lock (this)
            {
                // Null when nothing was added or every handler was already removed; then only
                // SuppressFinalize runs.
                if (null != m_ConnectionPoint)
                {
                    int limit = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < limit; i++)
                    {
                        _IRegisterServerDlgEvents_SinkHelper _SinkHelper = (_IRegisterServerDlgEvents_SinkHelper)m_aEventSinkHelpers[i];
                        // Each remaining helper is unadvised by its own cookie, in add order. The
                        // helpers' delegates are left as they are and dropped along with the list.
                        m_ConnectionPoint.Unadvise(_SinkHelper.m_dwCookie);
                    }
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                    m_ConnectionPoint = null;
                    m_aEventSinkHelpers = null;
                }
            }
            // Runs outside the lock, whether or not anything was released.
            System.GC.SuppressFinalize(this);
        }
    }
}
