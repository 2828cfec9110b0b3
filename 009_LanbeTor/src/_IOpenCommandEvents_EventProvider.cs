/*
 * Connects .NET events to a COM connection point for the _IOpenCommandEvents source interface.
 * Each add creates a new sink helper and advises it on the connection point. It stores the
 * returned cookie and the one handler in that helper, then appends the helper to a shared list.
 * Each remove finds the first helper holding an equal handler for that event, takes it out of the
 * list and unadvises its cookie. The connection point is looked up lazily on an add and released
 * when the last helper is removed or on Dispose. All of these changes run under a lock on the
 * provider instance.
 */
namespace LanbeTor
{
    using System;
    using System.Runtime.InteropServices;
    using System.Collections;

    internal sealed partial class _IOpenCommandEvents_EventProvider : _IOpenCommandEvents_Event, IDisposable
    {
        /// <summary>
        /// Set by the constructor and kept. Init asks it for the connection point each time
        /// m_ConnectionPoint is null.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;

        /// <summary>
        /// Holds one sink helper per successful add, across all four events, in add order. It is
        /// null before the first add and again after the last remove or Dispose.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;

        /// <summary>
        /// Null means not looked up yet or already released. Add and Dispose test this field, while
        /// remove tests the list; the code sets and clears both together.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

        public _IOpenCommandEvents_EventProvider(object connectionPointContainerObject)
        {
            // A non-container argument fails here with InvalidCastException, before any handler is
            // added.
            m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)connectionPointContainerObject;
        }

        private void Init()
        {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint temp = null;
            // Fixed identifier of the event interface whose connection point is requested below.
            System.Guid g = new System.Guid(new byte[] { 117, 157, 70, 195, 189, 94, 213, 17, 129, 69, 0, 192, 79, 97, 14, 44 });
            // The out parameter receives the connection point that every later Advise and Unadvise
            // on this provider uses.
            m_ConnectionPointContainer.FindConnectionPoint(ref g, out temp);
            m_ConnectionPoint = temp;
            // The list is created in the same step as the connection point, so the two are either
            // both set or both null.
            m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        /// <summary>
        /// Each add advises its own sink and gets its own cookie. Adding the same handler twice
        /// therefore leaves two sinks advised.
        /// </summary>
        public event _IOpenCommandEvents_PreOnOKEventHandler PreOnOK { add
        {
            // The helper is created before taking the lock; only Init, Advise and the list update
            // need to be serialized.
            _IOpenCommandEvents_SinkHelper _SinkHelper = new _IOpenCommandEvents_SinkHelper();
            // Add, remove and Dispose all lock this instance, so the lazy Init and the list edits
            // never interleave.
            lock (this)
            {
                if (null == m_ConnectionPoint)
                {
                    Init();
                }
                int cookie = 0;
                // If Advise throws, the helper never reaches the list, but a connection point
                // found by Init stays held.
                m_ConnectionPoint.Advise(_SinkHelper, out cookie);
                _SinkHelper.m_dwCookie = cookie;
                _SinkHelper.m_PreOnOKDelegate = value;
                m_aEventSinkHelpers.Add(_SinkHelper);
            }
        }

        // Removing a handler that was never added changes nothing. Removing after Dispose also
        // changes nothing, because the list is then null.
        remove
        {
            lock (this)
            {
                if (null != m_aEventSinkHelpers)
                {
                    // limit is read before RemoveAt, so 1 == limit below means the list has just
                    // become empty. Example: with only one PreOnOK helper, limit is 1. It matches
                    // at i = 0, is removed and unadvised, and the connection point is released.
                    int limit = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < limit; i++)
                    {
                        _IOpenCommandEvents_SinkHelper _SinkHelper = (_IOpenCommandEvents_SinkHelper)m_aEventSinkHelpers[i];

                        // Only a helper whose PreOnOK field was assigned can match, and the
                        // PreOnOK add is the only place here that assigns it. Delegate equality
                        // compares target and method, so an equivalent new delegate also matches.
                        if (null != _SinkHelper.m_PreOnOKDelegate && _SinkHelper.m_PreOnOKDelegate.Equals(value))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            // The cookie saved at add time identifies the sink. If Unadvise
                            // throws, the helper is already out of the list.
                            m_ConnectionPoint.Unadvise(_SinkHelper.m_dwCookie);
                            if (1 == limit)
                            {
                                // The connection point is released only when no helper for any of
                                // the four events remains. The next add runs Init again.
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }

                            // break stops after the first match, so a handler added twice needs
                            // two removes. It also keeps the loop from indexing past the now
                            // shorter list.
                            break;
                        }
                    }
                }
            }
        } }

        /// <summary>
        /// Uses the same add and remove scheme as PreOnOK, with the handler kept in
        /// m_PostOnOKDelegate.
        /// </summary>
        public event _IOpenCommandEvents_PostOnOKEventHandler PostOnOK { add
        {
            _IOpenCommandEvents_SinkHelper _SinkHelper = new _IOpenCommandEvents_SinkHelper();
            lock (this)
            {
                if (null == m_ConnectionPoint)
                {
                    Init();
                }
                int cookie = 0;
                m_ConnectionPoint.Advise(_SinkHelper, out cookie);
                _SinkHelper.m_dwCookie = cookie;
                _SinkHelper.m_PostOnOKDelegate = value;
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
                        _IOpenCommandEvents_SinkHelper _SinkHelper = (_IOpenCommandEvents_SinkHelper)m_aEventSinkHelpers[i];

                        // Here Equals is called on value rather than on the stored delegate. For
                        // two non-null delegates the result is the same either way.
                        if (null != _SinkHelper.m_PostOnOKDelegate && value.Equals(_SinkHelper.m_PostOnOKDelegate))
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
        /// Uses the same scheme, with the handler kept in m_OnCancelDelegate. It shares the one
        /// list and connection point with the other three events.
        /// </summary>
        public event _IOpenCommandEvents_OnCancelEventHandler OnCancel { add
        {
            _IOpenCommandEvents_SinkHelper _SinkHelper = new _IOpenCommandEvents_SinkHelper();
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
                        _IOpenCommandEvents_SinkHelper _SinkHelper = (_IOpenCommandEvents_SinkHelper)m_aEventSinkHelpers[i];

                        // Removing the last OnCancel handler does not release the connection point
                        // while a helper for another event is still listed.
                        if (null != _SinkHelper.m_OnCancelDelegate && value.Equals(_SinkHelper.m_OnCancelDelegate))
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
        /// Uses the same scheme, with the handler kept in m_DocumentBeforeOpenDelegate.
        /// </summary>
        public event _IOpenCommandEvents_DocumentBeforeOpenEventHandler DocumentBeforeOpen { add
        {
            _IOpenCommandEvents_SinkHelper _SinkHelper = new _IOpenCommandEvents_SinkHelper();
            lock (this)
            {
                if (null == m_ConnectionPoint)
                {
                    Init();
                }
                int cookie = 0;
                m_ConnectionPoint.Advise(_SinkHelper, out cookie);
                _SinkHelper.m_dwCookie = cookie;
                _SinkHelper.m_DocumentBeforeOpenDelegate = value;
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
                        _IOpenCommandEvents_SinkHelper _SinkHelper = (_IOpenCommandEvents_SinkHelper)m_aEventSinkHelpers[i];

                        if (null != _SinkHelper.m_DocumentBeforeOpenDelegate && value.Equals(_SinkHelper.m_DocumentBeforeOpenDelegate))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(_SinkHelper.m_dwCookie);
                            // The test is true here only if this was the last helper of any event.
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
        /// Unadvises the sinks still subscribed and releases the connection point, then suppresses
        /// the finalizer.
        /// </summary>
        public void Dispose()
        {
            // Dispose takes the same lock as add and remove, so no subscription changes while the
            // sinks are being unadvised.
            lock (this)
            {
                // Null when nothing was added or the last handler was already removed; then only
                // SuppressFinalize runs.
                if (null != m_ConnectionPoint)
                {
                    int limit = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < limit; i++)
                    {
                        _IOpenCommandEvents_SinkHelper _SinkHelper = (_IOpenCommandEvents_SinkHelper)m_aEventSinkHelpers[i];
                        // Each remaining helper is unadvised by its own cookie, in add order. The
                        // helpers are then dropped along with the list.
                        m_ConnectionPoint.Unadvise(_SinkHelper.m_dwCookie);
                    }
                    // After this, a later add would call Init and advise on a connection point
                    // looked up again.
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
