/*
 * Connects .NET event handlers to the COM outgoing events of three dialog objects: a document-open
 * dialog, an import-links dialog and an add-to-favorites dialog. Each of the three providers wraps
 * an object that must implement IConnectionPointContainer and, on the first handler added, looks
 * up one connection point for its event interface. Every add creates its own sink helper, advises
 * it and keeps the returned cookie in a shared list. Removing a handler unadvises the first
 * matching sink, and removing the last one releases the connection point so the next add starts
 * over. Dispose unadvises whatever remains, and all access to the shared state happens under
 * lock(this).
 */
namespace IIntegrationDlg
{
    using System.Runtime.InteropServices;

    internal sealed partial class _IDocOpenDlgEvents_EventProvider : 
            _IDocOpenDlgEvents_Event, 
            System.IDisposable
    {
        #region " Member Variables "

        /// <summary>
        /// Set once by the constructor and used only by Init to find the connection point; it is
        /// never released here.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Holds one sink helper per subscribed handler, in subscription order; it is null before
        /// the first add and again after the last remove or Dispose.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// A null value here is the signal that Init must run before the next Advise.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

        #endregion
        #region " Init() "

        /// <summary>
        /// Runs lazily from the add accessors whenever m_ConnectionPoint is null, so it also runs
        /// again after the last handler was removed or after Dispose.
        /// </summary>
        private void Init()
        {
			System.Runtime.InteropServices.ComTypes.IConnectionPoint pCP = null;
			// The interface ID of the outgoing event interface this provider subscribes to, built
			// from its 16 bytes in the layout the Guid(byte[]) constructor expects.
			System.Guid IID_Ievents = new System.Guid(new byte[] {0xa0,0x37,0x26,0xc9,0x02,0xf8,0xd2,0x11,0x81,0x50,0x00,0xc0,0x4f,0x81,0xe1,0x13});
            // FindConnectionPoint returns a failure HRESULT when the container has no point for
            // this ID, which the interop layer turns into an exception, so the provider stays
            // uninitialized.
            m_ConnectionPointContainer.FindConnectionPoint(ref IID_Ievents, out pCP);
            m_ConnectionPoint = pCP;
            // A fresh list replaces any earlier one, so cookies from a previous connection point
            // are never mixed with the new one.
            m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        #endregion
        #region " IDocOpenDlgEvents_Event Implementation "

        // Adds a new event handler
        public event _IDocOpenDlgEvents_OnOKEventHandler OnOK { add
        {
			// Serializes add, remove and Dispose on this instance, because all three read and
			// replace the shared list and connection point.
			lock (this) 
			{
				if ((m_ConnectionPoint == null))
				{
					Init();
				}
				// Every subscription gets its own sink and its own COM connection, so adding the
				// same delegate twice yields two sinks, and the handler runs twice per event.
				_IDocOpenDlgEvents_SinkHelper EventSink = new _IDocOpenDlgEvents_SinkHelper();
				int Cookie = 0;
				// Advise hands the sink to the COM object and returns the cookie that identifies
				// this connection, which Unadvise needs later.
				m_ConnectionPoint.Advise(EventSink, out Cookie);
				EventSink.m_dwCookie = Cookie;
				// Only the field for this event is set on the helper, which is how remove later
				// finds which sink belongs to which handler.
				EventSink.m_OnOKDelegate = value;
				m_aEventSinkHelpers.Add(EventSink);
			}
		}
        
        // Removes an existing event handler
        remove
        {
			lock (this) 
			{
				// A null list means nothing is subscribed, so removing a handler that was never
				// added, or removing after Dispose, does nothing.
				if ((m_aEventSinkHelpers != null))
				{
					// Count is read before the loop and compared against 1 below, so it holds the
					// number of sinks before this removal.
					int Count = m_aEventSinkHelpers.Count;
					for (int i = 0; (i < Count); i = (i + 1))
					{
						_IDocOpenDlgEvents_SinkHelper EventSink = ((_IDocOpenDlgEvents_SinkHelper)(m_aEventSinkHelpers[i]));
						// Delegate equality compares target and method, so a new delegate built
						// from the same method and target still matches the stored one.
						if (((EventSink.m_OnOKDelegate != null) 
									&& (EventSink.m_OnOKDelegate.Equals(value) == true)))
						{
							// The sink is dropped from the list first and then disconnected using
							// the cookie it saved when it was advised.
							m_aEventSinkHelpers.RemoveAt(i);
							m_ConnectionPoint.Unadvise(EventSink.m_dwCookie);
                            // Example: one OnOK sink and one OnCancel sink give Count 2, so
                            // removing OnOK keeps the connection; removing OnCancel afterwards
                            // sees Count 1, releases the connection point and resets both fields.
                            if (Count == 1) 
							{
								System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
								m_ConnectionPoint = null;
								m_aEventSinkHelpers = null;
							}
							// Leaving at once keeps the loop from reading past the shrunken list,
							// since Count was cached, and makes each remove drop only the first
							// matching sink.
							break;
						}
					}
				}
			}
		} }

		// Adds a new event handler
		public event _IDocOpenDlgEvents_OnCancelEventHandler OnCancel { add
		{
			lock (this) 
			{
				if ((m_ConnectionPoint == null))
				{
					Init();
				}
				_IDocOpenDlgEvents_SinkHelper EventSink = new _IDocOpenDlgEvents_SinkHelper();
				int Cookie = 0;
				m_ConnectionPoint.Advise(EventSink, out Cookie);
				EventSink.m_dwCookie = Cookie;
				EventSink.m_OnCancelDelegate = value;
				m_aEventSinkHelpers.Add(EventSink);
			}
		}
        
		// Removes an existing event handler
		remove
		{
			lock (this) 
			{
				if ((m_aEventSinkHelpers != null))
				{
					int Count = m_aEventSinkHelpers.Count;
					for (int i = 0; (i < Count); i = (i + 1))
					{
						_IDocOpenDlgEvents_SinkHelper EventSink = ((_IDocOpenDlgEvents_SinkHelper)(m_aEventSinkHelpers[i]));
						if (((EventSink.m_OnCancelDelegate != null) 
									&& (EventSink.m_OnCancelDelegate.Equals(value) == true)))
						{
							m_aEventSinkHelpers.RemoveAt(i);
							m_ConnectionPoint.Unadvise(EventSink.m_dwCookie);
                            if (Count == 1) 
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

		// Adds a new event handler
		public event _IDocOpenDlgEvents_OnInitDialogEventHandler OnInitDialog { add
		{
			lock (this) 
			{
				if ((m_ConnectionPoint == null))
				{
					Init();
				}
				_IDocOpenDlgEvents_SinkHelper EventSink = new _IDocOpenDlgEvents_SinkHelper();
				int Cookie = 0;
				m_ConnectionPoint.Advise(EventSink, out Cookie);
				EventSink.m_dwCookie = Cookie;
				EventSink.m_OnInitDialogDelegate = value;
				m_aEventSinkHelpers.Add(EventSink);
			}
		}
        
		// Removes an existing event handler
		remove
		{
			lock (this) 
			{
				if ((m_aEventSinkHelpers != null))
				{
					int Count = m_aEventSinkHelpers.Count;
					for (int i = 0; (i < Count); i = (i + 1))
					{
						_IDocOpenDlgEvents_SinkHelper EventSink = ((_IDocOpenDlgEvents_SinkHelper)(m_aEventSinkHelpers[i]));
						if (((EventSink.m_OnInitDialogDelegate != null) 
									&& (EventSink.m_OnInitDialogDelegate.Equals(value) == true)))
						{
							m_aEventSinkHelpers.RemoveAt(i);
							m_ConnectionPoint.Unadvise(EventSink.m_dwCookie);
                            if (Count == 1) 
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
		#endregion // IDocOpenDlgEvents_Event Implementation

		#region " Constructor(s)/Destructor(s) "

    	// Constructor 
		public _IDocOpenDlgEvents_EventProvider(object referenceToObject) 
		{
			// The cast queries the COM object for IConnectionPointContainer and throws
			// InvalidCastException if the object does not implement it, so a bad argument fails
			// here rather than at the first add.
			m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(referenceToObject));
		}
			    
		/// <summary>
		/// Unadvises the sinks still subscribed and releases the connection point, then suppresses
		/// the finalizer.
		/// </summary>
		public void Dispose()
		{
			lock (this) 
			{
				// When no handler is connected there is nothing to unadvise, so only the finalizer
				// suppression below runs.
				if ((m_ConnectionPoint != null))
				{
					// Every remaining sink, whatever event it serves, is disconnected by its
					// cookie before the connection point reference is released.
					int Count = m_aEventSinkHelpers.Count;
					for (int i = 0; (i < Count); i = (i + 1))
					{
						_IDocOpenDlgEvents_SinkHelper EventSink = ((_IDocOpenDlgEvents_SinkHelper)(m_aEventSinkHelpers[i]));
						m_ConnectionPoint.Unadvise(EventSink.m_dwCookie);
					}
					System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
					m_ConnectionPoint = null;
					m_aEventSinkHelpers = null;
				}
			}
			// Runs outside the lock and even when nothing was connected.
			System.GC.SuppressFinalize(this);
		}

        #endregion // Constructor(s)/Destructor(s)
	}

    internal sealed partial class _IImportLinksDlgEvents_EventProvider : 
            _IImportLinksDlgEvents_Event, 
            System.IDisposable
    {
        #region " Member Variables "

        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        private System.Collections.ArrayList m_aEventSinkHelpers;
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

        #endregion
        #region " Init() "

        /// <summary>
        /// Same lazy setup as the document-open provider, but for the import-links dialog's event
        /// interface.
        /// </summary>
        private void Init()
        {
			System.Runtime.InteropServices.ComTypes.IConnectionPoint pCP = null;
			// Interface ID of the import-links event interface, given as its 16 bytes.
			System.Guid IID_Ievents = new System.Guid(new byte[] {0xb9,0xee,0xff,0x38,0xd0,0xff,0xd5,0x11,0xbb,0x9a,0x00,0xc0,0x4f,0x61,0x0d,0x7a});
            m_ConnectionPointContainer.FindConnectionPoint(ref IID_Ievents, out pCP);
            m_ConnectionPoint = pCP;
            m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        #endregion
        #region " IImportLinksDlgEvents_Event Implementation "

        // Adds a new event handler
        public event _IImportLinksDlgEvents_OnOKEventHandler OnOK { add
        {
			lock (this) 
			{
				if ((m_ConnectionPoint == null))
				{
					Init();
				}
				_IImportLinksDlgEvents_SinkHelper EventSink = new _IImportLinksDlgEvents_SinkHelper();
				int Cookie = 0;
				// The cookie returned here is the only handle later used to disconnect this one
				// sink.
				m_ConnectionPoint.Advise(EventSink, out Cookie);
				EventSink.m_dwCookie = Cookie;
				EventSink.m_OnOKDelegate = value;
				m_aEventSinkHelpers.Add(EventSink);
			}
		}
        
        // Removes an existing event handler
        remove
        {
			lock (this) 
			{
				// With no list there are no subscriptions, so the call returns without touching
				// COM.
				if ((m_aEventSinkHelpers != null))
				{
					int Count = m_aEventSinkHelpers.Count;
					for (int i = 0; (i < Count); i = (i + 1))
					{
						_IImportLinksDlgEvents_SinkHelper EventSink = ((_IImportLinksDlgEvents_SinkHelper)(m_aEventSinkHelpers[i]));
						if (((EventSink.m_OnOKDelegate != null) 
									&& (EventSink.m_OnOKDelegate.Equals(value) == true)))
						{
							m_aEventSinkHelpers.RemoveAt(i);
							m_ConnectionPoint.Unadvise(EventSink.m_dwCookie);
                            // Count still holds the size before RemoveAt, so a value of 1 means
                            // the list is now empty and the connection point can be released.
                            if (Count == 1) 
							{
								System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
								m_ConnectionPoint = null;
								m_aEventSinkHelpers = null;
							}
							// Stops after the first match, because later indexes shifted and Count
							// is stale.
							break;
						}
					}
				}
			}
		} }

		// Adds a new event handler
		public event _IImportLinksDlgEvents_OnCancelEventHandler OnCancel { add
		{
			lock (this) 
			{
				if ((m_ConnectionPoint == null))
				{
					Init();
				}
				_IImportLinksDlgEvents_SinkHelper EventSink = new _IImportLinksDlgEvents_SinkHelper();
				int Cookie = 0;
				m_ConnectionPoint.Advise(EventSink, out Cookie);
				EventSink.m_dwCookie = Cookie;
				EventSink.m_OnCancelDelegate = value;
				m_aEventSinkHelpers.Add(EventSink);
			}
		}
        
		// Removes an existing event handler
		remove
		{
			lock (this) 
			{
				if ((m_aEventSinkHelpers != null))
				{
					int Count = m_aEventSinkHelpers.Count;
					for (int i = 0; (i < Count); i = (i + 1))
					{
						_IImportLinksDlgEvents_SinkHelper EventSink = ((_IImportLinksDlgEvents_SinkHelper)(m_aEventSinkHelpers[i]));
						if (((EventSink.m_OnCancelDelegate != null) 
									&& (EventSink.m_OnCancelDelegate.Equals(value) == true)))
						{
							m_aEventSinkHelpers.RemoveAt(i);
							m_ConnectionPoint.Unadvise(EventSink.m_dwCookie);
                            // Whichever event's handler is removed last triggers the release,
                            // since the list is shared by all three events.
                            if (Count == 1) 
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

		// Adds a new event handler
		public event _IImportLinksDlgEvents_OnInitDialogEventHandler OnInitDialog { add
		{
			lock (this) 
			{
				if ((m_ConnectionPoint == null))
				{
					Init();
				}
				_IImportLinksDlgEvents_SinkHelper EventSink = new _IImportLinksDlgEvents_SinkHelper();
				int Cookie = 0;
				m_ConnectionPoint.Advise(EventSink, out Cookie);
				EventSink.m_dwCookie = Cookie;
				EventSink.m_OnInitDialogDelegate = value;
				m_aEventSinkHelpers.Add(EventSink);
			}
		}
        
		// Removes an existing event handler
		remove
		{
			lock (this) 
			{
				if ((m_aEventSinkHelpers != null))
				{
					int Count = m_aEventSinkHelpers.Count;
					for (int i = 0; (i < Count); i = (i + 1))
					{
						_IImportLinksDlgEvents_SinkHelper EventSink = ((_IImportLinksDlgEvents_SinkHelper)(m_aEventSinkHelpers[i]));
						if (((EventSink.m_OnInitDialogDelegate != null) 
									&& (EventSink.m_OnInitDialogDelegate.Equals(value) == true)))
						{
							m_aEventSinkHelpers.RemoveAt(i);
							m_ConnectionPoint.Unadvise(EventSink.m_dwCookie);
                            // After this reset, the next add of any of the three events calls Init
                            // and looks up the connection point again.
                            if (Count == 1) 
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
		#endregion // IImportLinksDlgEvents_Event Implementation

		#region " Constructor(s)/Destructor(s) "

    	// Constructor 
		public _IImportLinksDlgEvents_EventProvider(object referenceToObject) 
		{
			// Only the container is stored here; no COM subscription happens until a handler is
			// added.
			m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(referenceToObject));
		}
			    
		/// <summary>
		/// Unadvises the sinks still subscribed and releases the connection point, then suppresses
		/// the finalizer.
		/// </summary>
		public void Dispose()
		{
			lock (this) 
			{
				// A null connection point means Init never ran or everything was already torn
				// down, so Dispose can be called more than once.
				if ((m_ConnectionPoint != null))
				{
					int Count = m_aEventSinkHelpers.Count;
					for (int i = 0; (i < Count); i = (i + 1))
					{
						_IImportLinksDlgEvents_SinkHelper EventSink = ((_IImportLinksDlgEvents_SinkHelper)(m_aEventSinkHelpers[i]));
						m_ConnectionPoint.Unadvise(EventSink.m_dwCookie);
					}
					System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
					m_ConnectionPoint = null;
					m_aEventSinkHelpers = null;
				}
			}
			System.GC.SuppressFinalize(this);
		}

        #endregion // Constructor(s)/Destructor(s)
	}

    internal sealed partial class _IAddToFavoritesDlgEvents_EventProvider : 
            _IAddToFavoritesDlgEvents_Event, 
            System.IDisposable
    {
        #region " Member Variables "

        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        private System.Collections.ArrayList m_aEventSinkHelpers;
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

        #endregion
        #region " Init() "

        /// <summary>
        /// Lazy setup for the add-to-favorites dialog events, following the same steps as the other
        /// two providers.
        /// </summary>
        private void Init()
        {
			System.Runtime.InteropServices.ComTypes.IConnectionPoint pCP = null;
			// Interface ID of the add-to-favorites event interface, given as its 16 bytes.
			System.Guid IID_Ievents = new System.Guid(new byte[] {0xe5,0xb2,0xd0,0x85,0xce,0x86,0xea,0x49,0x88,0x9f,0xc7,0x0b,0x3c,0x3a,0x61,0x28});
            m_ConnectionPointContainer.FindConnectionPoint(ref IID_Ievents, out pCP);
            m_ConnectionPoint = pCP;
            m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        #endregion
        #region " IAddToFavoritesDlgEvents_Event Implementation "

        // Adds a new event handler
        public event _IAddToFavoritesDlgEvents_OnOKEventHandler OnOK { add
        {
			lock (this) 
			{
				if ((m_ConnectionPoint == null))
				{
					Init();
				}
				_IAddToFavoritesDlgEvents_SinkHelper EventSink = new _IAddToFavoritesDlgEvents_SinkHelper();
				int Cookie = 0;
				// Advise is called before the delegate field is filled in; the cookie and delegate
				// are stored right after.
				m_ConnectionPoint.Advise(EventSink, out Cookie);
				EventSink.m_dwCookie = Cookie;
				EventSink.m_OnOKDelegate = value;
				m_aEventSinkHelpers.Add(EventSink);
			}
		}
        
        // Removes an existing event handler
        remove
        {
			lock (this) 
			{
				// Null list means no subscriptions remain, so the removal request is ignored.
				if ((m_aEventSinkHelpers != null))
				{
					int Count = m_aEventSinkHelpers.Count;
					for (int i = 0; (i < Count); i = (i + 1))
					{
						_IAddToFavoritesDlgEvents_SinkHelper EventSink = ((_IAddToFavoritesDlgEvents_SinkHelper)(m_aEventSinkHelpers[i]));
						if (((EventSink.m_OnOKDelegate != null) 
									&& (EventSink.m_OnOKDelegate.Equals(value) == true)))
						{
							m_aEventSinkHelpers.RemoveAt(i);
							m_ConnectionPoint.Unadvise(EventSink.m_dwCookie);
                            // Count equal to 1 before removal means this was the only sink left,
                            // so the connection is torn down entirely.
                            if (Count == 1) 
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

		// Adds a new event handler
		public event _IAddToFavoritesDlgEvents_OnCancelEventHandler OnCancel { add
		{
			lock (this) 
			{
				if ((m_ConnectionPoint == null))
				{
					Init();
				}
				_IAddToFavoritesDlgEvents_SinkHelper EventSink = new _IAddToFavoritesDlgEvents_SinkHelper();
				int Cookie = 0;
				m_ConnectionPoint.Advise(EventSink, out Cookie);
				EventSink.m_dwCookie = Cookie;
				EventSink.m_OnCancelDelegate = value;
				m_aEventSinkHelpers.Add(EventSink);
			}
		}
        
		// Removes an existing event handler
		remove
		{
			lock (this) 
			{
				if ((m_aEventSinkHelpers != null))
				{
					int Count = m_aEventSinkHelpers.Count;
					for (int i = 0; (i < Count); i = (i + 1))
					{
						_IAddToFavoritesDlgEvents_SinkHelper EventSink = ((_IAddToFavoritesDlgEvents_SinkHelper)(m_aEventSinkHelpers[i]));
						if (((EventSink.m_OnCancelDelegate != null) 
									&& (EventSink.m_OnCancelDelegate.Equals(value) == true)))
						{
							m_aEventSinkHelpers.RemoveAt(i);
							m_ConnectionPoint.Unadvise(EventSink.m_dwCookie);
                            // Example: two OnCancel subscriptions of the same delegate give Count
                            // 2; the first removal drops one sink and keeps the connection, and
                            // the second removal releases it.
                            if (Count == 1) 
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

		// Adds a new event handler
		public event _IAddToFavoritesDlgEvents_OnInitDialogEventHandler OnInitDialog { add
		{
			lock (this) 
			{
				if ((m_ConnectionPoint == null))
				{
					Init();
				}
				_IAddToFavoritesDlgEvents_SinkHelper EventSink = new _IAddToFavoritesDlgEvents_SinkHelper();
				int Cookie = 0;
				m_ConnectionPoint.Advise(EventSink, out Cookie);
				EventSink.m_dwCookie = Cookie;
				EventSink.m_OnInitDialogDelegate = value;
				m_aEventSinkHelpers.Add(EventSink);
			}
		}
        
		// Removes an existing event handler
		remove
		{
			lock (this) 
			{
				if ((m_aEventSinkHelpers != null))
				{
					int Count = m_aEventSinkHelpers.Count;
					for (int i = 0; (i < Count); i = (i + 1))
					{
						_IAddToFavoritesDlgEvents_SinkHelper EventSink = ((_IAddToFavoritesDlgEvents_SinkHelper)(m_aEventSinkHelpers[i]));
						if (((EventSink.m_OnInitDialogDelegate != null) 
									&& (EventSink.m_OnInitDialogDelegate.Equals(value) == true)))
						{
							m_aEventSinkHelpers.RemoveAt(i);
							m_ConnectionPoint.Unadvise(EventSink.m_dwCookie);
                            // Resetting both fields returns the provider to its initial state, the
                            // same as right after construction.
                            if (Count == 1) 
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
		#endregion // IAddToFavoritesDlgEvents_Event Implementation

		#region " Constructor(s)/Destructor(s) "

    	// Constructor 
		public _IAddToFavoritesDlgEvents_EventProvider(object referenceToObject) 
		{
			// A cast failure here means this provider cannot be built for the given object.
			m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(referenceToObject));
		}
			    
		/// <summary>
		/// Unadvises the sinks still subscribed and releases the connection point, then suppresses
		/// the finalizer.
		/// </summary>
		public void Dispose()
		{
			lock (this) 
			{
				// Nothing to disconnect unless a connection point is currently held.
				if ((m_ConnectionPoint != null))
				{
					int Count = m_aEventSinkHelpers.Count;
					for (int i = 0; (i < Count); i = (i + 1))
					{
						_IAddToFavoritesDlgEvents_SinkHelper EventSink = ((_IAddToFavoritesDlgEvents_SinkHelper)(m_aEventSinkHelpers[i]));
						m_ConnectionPoint.Unadvise(EventSink.m_dwCookie);
					}
					// Releasing after all Unadvise calls keeps the connection point usable for
					// every cookie in the loop.
					System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
					m_ConnectionPoint = null;
					m_aEventSinkHelpers = null;
				}
			}
			// Called whether or not any sinks were disconnected above.
			System.GC.SuppressFinalize(this);
		}

        #endregion // Constructor(s)/Destructor(s)
	}
}
