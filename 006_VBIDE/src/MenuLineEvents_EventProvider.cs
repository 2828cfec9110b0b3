/*
 * Turns the COM connection point of a menu line into the AfterClick .NET event. The first handler
 * added finds the point through the container, each handler gets its own advised sink helper with
 * its cookie, and removing the last handler unadvises it and releases the point. Dispose unadvises
 * every remaining sink and releases the point at once.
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
    internal sealed class MenuLineEvents_EventProvider : MenuLineEvents_Event, IDisposable
    {
        /// <summary>
        /// Given by the event source at construction and asked for the connection point only on
        /// first use.
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// One sink helper per added handler, each holding its Advise cookie; null before the first
        /// add and after the last remove or Dispose.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Null until the first add and again after the last remove, which is how add knows to call
        /// Init.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;

        public MenuLineEvents_EventProvider(object pointContainer)
        {
            this.m_ConnectionPointContainer = (IConnectionPointContainer) pointContainer;
        }

        private void Init()
        {
            IConnectionPoint point = null;
            // The interface id whose connection point is requested from the container.
            Guid riid = new Guid("EF404E1A-EDA6-101A-8DAF-00DD010F7EBB");
            this.m_ConnectionPointContainer.FindConnectionPoint(ref riid, out point);
            this.m_ConnectionPoint = point;
            this.m_aEventSinkHelpers = new ArrayList();
        }

        public event MenuLineEvents_AfterClickEventHandler AfterClick
        {
            add
            {
                // Add, remove and Dispose lock the same object, so the point and the helper list
                // change together.
                lock (this)
                {
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    MenuLineEvents_SinkHelper helper = new MenuLineEvents_SinkHelper();
                    int cookie = 0;
                    // Each handler gets its own sink and cookie; adding the same delegate twice
                    // makes two advised sinks.
                    this.m_ConnectionPoint.Advise(helper, out cookie);
                    helper.m_dwCookie = cookie;
                    helper.m_AfterClickDelegate = value;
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
                        MenuLineEvents_SinkHelper helper = (MenuLineEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                        // Only the first sink whose delegate equals value is removed; a delegate
                        // never added removes nothing.
                        if (helper.m_AfterClickDelegate != null && helper.m_AfterClickDelegate.Equals(value))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            // count was read before RemoveAt, so 1 means the list is now empty;
                            // the point is released and a later add runs Init again.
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

        public void Dispose()
        {
            lock (this)
            {
                if (this.m_ConnectionPoint != null)
                {
                    // Every remaining sink is unadvised before the single release of the point;
                    // with no handlers ever added nothing is released.
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        MenuLineEvents_SinkHelper helper = (MenuLineEvents_SinkHelper) this.m_aEventSinkHelpers[i];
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
