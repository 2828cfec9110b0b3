/*
 * Turns the four managed events into COM connection-point subscriptions on the container object
 * passed to the constructor. The first add on any event looks up the connection point, and every
 * add then creates its own ProjectTemplateEvents_SinkHelper, advises it and records it with its
 * cookie in one list shared by all four events. A remove unadvises the first sink whose delegate
 * for that event equals the handler, and releases the point once that sink was the last one.
 * Dispose unadvises every remaining sink at once, and all of this runs under a lock on the
 * instance.
 */
namespace VBIDE
{
    using System;
    using System.Collections;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;

    /// <summary>
    /// Bridges the source's connection point to .NET events: the first add finds the point, each
    /// add advises its own sink, and the last remove releases the point.
    /// </summary>
    internal sealed class ProjectTemplateEvents_EventProvider : ProjectTemplateEvents_Event, IDisposable
    {
        /// <summary>
        /// Set from the constructor argument and used only by Init to look up the connection point.
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Sinks currently advised for all four events together, in add order; null before the
        /// first add and again after the last remove or Dispose.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Null means no subscription is live, and each add tests it to decide whether Init must
        /// run first.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// The cast throws InvalidCastException if the object does not expose
        /// IConnectionPointContainer, so that failure happens at construction, before any handler
        /// is added.
        /// </summary>
        public ProjectTemplateEvents_EventProvider(object pointContainer)
        {
            this.m_ConnectionPointContainer = (IConnectionPointContainer) pointContainer;
        }

        /// <summary>
        /// Called only under the lock, from an add, when no point is held. If FindConnectionPoint
        /// throws, m_ConnectionPoint stays null and the list is not created, so the next add
        /// retries the lookup.
        /// </summary>
        private void Init()
        {
            IConnectionPoint point = null;
            // Interface ID passed to the container's lookup; it must match the ID under which the
            // container offers its connection point.
            Guid riid = new Guid("31DE1170-1602-11CE-BFDC-08002B2B8CDA");
            this.m_ConnectionPointContainer.FindConnectionPoint(ref riid, out point);
            this.m_ConnectionPoint = point;
            // A fresh list replaces the old one, which is already null on every path that reaches
            // Init.
            this.m_aEventSinkHelpers = new ArrayList();
        }

        public event ProjectTemplateEvents_CheckInEventHandler CheckIn
        {
            add
            {
                lock (this)
                {
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    // One sink per handler: adding the same delegate twice advises two sinks with
                    // two cookies, and the event then runs it twice.
                    ProjectTemplateEvents_SinkHelper helper = new ProjectTemplateEvents_SinkHelper();
                    int cookie = 0;
                    // Advise runs before the delegate is set, and until then the sink's null check
                    // turns any incoming call into a no-op. If Advise throws, the sink never
                    // reaches the list, so nothing is left to unadvise.
                    this.m_ConnectionPoint.Advise(helper, out cookie);
                    helper.m_dwCookie = cookie;
                    helper.m_CheckInDelegate = value;
                    this.m_aEventSinkHelpers.Add(helper);
                }
            }
            remove
            {
                lock (this)
                {
                    // Removing when nothing was ever added, or after the last sink went away, does
                    // nothing.
                    if (this.m_aEventSinkHelpers == null)
                    {
                        return;
                    }
                    // count covers the sinks of all four events, not only CheckIn. Example: one
                    // CheckIn and one Fetch handler give count 2, so removing the CheckIn handler
                    // unadvises its sink but keeps the point for Fetch.
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        ProjectTemplateEvents_SinkHelper helper = (ProjectTemplateEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                        // Only sinks whose CheckIn delegate is set can match, so sinks made for
                        // other events are skipped. A handler that was never added matches nothing
                        // and changes nothing.
                        if (helper.m_CheckInDelegate != null && helper.m_CheckInDelegate.Equals(value))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            // count was read before RemoveAt, so 1 means the list has just become
                            // empty. The point is released and both fields reset, so the next add
                            // starts over with Init.
                            if (count <= 1)
                            {
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            // Stopping at the first match removes just one sink per call and keeps
                            // the loop from reading past the shortened list.
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same pattern as CheckIn, matched on m_CheckOutDelegate; the shared list and count rules
        /// apply unchanged.
        /// </summary>
        public event ProjectTemplateEvents_CheckOutEventHandler CheckOut
        {
            add
            {
                lock (this)
                {
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    ProjectTemplateEvents_SinkHelper helper = new ProjectTemplateEvents_SinkHelper();
                    int cookie = 0;
                    this.m_ConnectionPoint.Advise(helper, out cookie);
                    helper.m_dwCookie = cookie;
                    helper.m_CheckOutDelegate = value;
                    this.m_aEventSinkHelpers.Add(helper);
                }
            }
            remove
            {
                lock (this)
                {
                    if (this.m_aEventSinkHelpers == null)
                    {
                        return;
                    }
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        ProjectTemplateEvents_SinkHelper helper = (ProjectTemplateEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                        if (helper.m_CheckOutDelegate != null && helper.m_CheckOutDelegate.Equals(value))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (count <= 1)
                            {
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same pattern as CheckIn, matched on m_FetchDelegate.
        /// </summary>
        public event ProjectTemplateEvents_FetchEventHandler Fetch
        {
            add
            {
                lock (this)
                {
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    ProjectTemplateEvents_SinkHelper helper = new ProjectTemplateEvents_SinkHelper();
                    int cookie = 0;
                    this.m_ConnectionPoint.Advise(helper, out cookie);
                    helper.m_dwCookie = cookie;
                    helper.m_FetchDelegate = value;
                    this.m_aEventSinkHelpers.Add(helper);
                }
            }
            remove
            {
                lock (this)
                {
                    if (this.m_aEventSinkHelpers == null)
                    {
                        return;
                    }
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        ProjectTemplateEvents_SinkHelper helper = (ProjectTemplateEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                        if (helper.m_FetchDelegate != null && helper.m_FetchDelegate.Equals(value))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (count <= 1)
                            {
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same pattern as CheckIn, matched on m_UncheckOutDelegate.
        /// </summary>
        public event ProjectTemplateEvents_UncheckOutEventHandler UncheckOut
        {
            add
            {
                lock (this)
                {
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    ProjectTemplateEvents_SinkHelper helper = new ProjectTemplateEvents_SinkHelper();
                    int cookie = 0;
                    this.m_ConnectionPoint.Advise(helper, out cookie);
                    helper.m_dwCookie = cookie;
                    helper.m_UncheckOutDelegate = value;
                    this.m_aEventSinkHelpers.Add(helper);
                }
            }
            remove
            {
                lock (this)
                {
                    if (this.m_aEventSinkHelpers == null)
                    {
                        return;
                    }
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        ProjectTemplateEvents_SinkHelper helper = (ProjectTemplateEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                        if (helper.m_UncheckOutDelegate != null && helper.m_UncheckOutDelegate.Equals(value))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (count <= 1)
                            {
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Unadvises every recorded sink regardless of event, then releases the point and clears
        /// both fields, so a later add would call Init again. With no live subscription it only
        /// suppresses finalization.
        /// </summary>
        public void Dispose()
        {
            lock (this)
            {
                if (this.m_ConnectionPoint != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        ProjectTemplateEvents_SinkHelper helper = (ProjectTemplateEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                        this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                    }
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                    this.m_ConnectionPoint = null;
                    this.m_aEventSinkHelpers = null;
                }
            }
            GC.SuppressFinalize(this);
        }
    }
}
