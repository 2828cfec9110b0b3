/*
 * Connects .NET subscribers of OnOK, OnCancel and OnInitDialog to a COM object's connection point.
 * The constructor only stores the container, and the first add of any event runs Init, which looks
 * up the connection point and creates the sink-helper list. Each add advises a new sink helper
 * carrying one delegate and its cookie. Each remove unadvises the first matching helper, and
 * removing the last helper, or calling Dispose, releases the connection point so that a later add
 * starts again through Init. All three events share that connection point and list under a lock on
 * the instance.
 */
using System.Runtime.InteropServices;

namespace IIntegrationDlg
{
	internal sealed partial class _IBrowseFoldersDlgEvents_EventProvider :
		_IBrowseFoldersDlgEvents_Event, System.IDisposable
	{
		private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
		private System.Collections.ArrayList m_aEventSinkHelpers;

		private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

		private void Init()
		{
			System.Runtime.InteropServices.ComTypes.IConnectionPoint tempConnectionPoint = null;
			// The GUID built from these bytes is the interface ID passed to FindConnectionPoint,
			// and it selects the outgoing interface that all sink helpers are advised on.
			System.Guid tmpGuid = new System.Guid(new byte[] { 0x28, 0x9A, 0xDF, 0xF7, 0x12, 0x4C,
				0xD3, 0x11, 0x80, 0xB7, 0x00, 0xC0, 0x4F, 0x61, 0x0E, 0x35 });
			m_ConnectionPointContainer.FindConnectionPoint(ref tmpGuid,
				out tempConnectionPoint);
			m_ConnectionPoint = tempConnectionPoint;
			m_aEventSinkHelpers = new System.Collections.ArrayList();
		}

		public event _IBrowseFoldersDlgEvents_OnOKEventHandler OnOK { add
		{
			// The lock makes the lazy Init, the Advise and the list insert one step, so concurrent
			// adds cannot run Init twice or race a remove that releases the connection point.
			lock (this)
			{
				if (m_ConnectionPoint == null)
				{
					Init();
				}
				_IBrowseFoldersDlgEvents_SinkHelper tmpSinkHelper = new
					_IBrowseFoldersDlgEvents_SinkHelper();
				int tmpCookie;
				// Every subscription gets its own helper and cookie, and if Advise throws, the
				// helper never reaches the list. Only the OnOK field is set, so only the OnOK
				// remove can match this helper.
				m_ConnectionPoint.Advise(tmpSinkHelper, out tmpCookie);
				tmpSinkHelper.m_dwCookie = tmpCookie;
				tmpSinkHelper.m_OnOKDelegate = value;
				m_aEventSinkHelpers.Add(tmpSinkHelper);
			}
		}

		remove
		{
			lock (this)
			{
				if (m_aEventSinkHelpers == null) return;
				int iLast = m_aEventSinkHelpers.Count;
				for (int i = 0; i < iLast; i++)
				{
					_IBrowseFoldersDlgEvents_SinkHelper tmpSinkHelper =
						(_IBrowseFoldersDlgEvents_SinkHelper) m_aEventSinkHelpers[i];
					// Matches by delegate equality and removes just the first match, so a handler
					// added twice needs two removes, and an unknown handler changes nothing.
					if (tmpSinkHelper.m_OnOKDelegate != null && tmpSinkHelper.m_OnOKDelegate.Equals(value))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
						// Example: with one OnOK and one OnCancel handler, removing OnOK sees
						// iLast 2 and keeps the connection. Removing OnCancel afterwards sees
						// iLast 1, releases the connection point and nulls the list.
						if (iLast <= 1)
						{
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
		} }

		public event _IBrowseFoldersDlgEvents_OnCancelEventHandler OnCancel { add
		{
			lock (this)
			{
				if (m_ConnectionPoint == null)
				{
					Init();
				}
				_IBrowseFoldersDlgEvents_SinkHelper tmpSinkHelper = new
					_IBrowseFoldersDlgEvents_SinkHelper();
				int tmpCookie;
				m_ConnectionPoint.Advise(tmpSinkHelper, out tmpCookie);
				tmpSinkHelper.m_dwCookie = tmpCookie;
				tmpSinkHelper.m_OnCancelDelegate = value;
				m_aEventSinkHelpers.Add(tmpSinkHelper);
			}
		}

		remove
		{
			lock (this)
			{
				if (m_aEventSinkHelpers == null) return;
				int iLast = m_aEventSinkHelpers.Count;
				for (int i = 0; i < iLast; i++)
				{
					_IBrowseFoldersDlgEvents_SinkHelper tmpSinkHelper =
						(_IBrowseFoldersDlgEvents_SinkHelper) m_aEventSinkHelpers[i];
					if (tmpSinkHelper.m_OnCancelDelegate != null && tmpSinkHelper.m_OnCancelDelegate.Equals(value))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
						if (iLast <= 1)
						{
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
		} }

		public event _IBrowseFoldersDlgEvents_OnInitDialogEventHandler OnInitDialog { add
		{
			lock (this)
			{
				if (m_ConnectionPoint == null)
				{
					Init();
				}
				_IBrowseFoldersDlgEvents_SinkHelper tmpSinkHelper = new
					_IBrowseFoldersDlgEvents_SinkHelper();
				int tmpCookie;
				m_ConnectionPoint.Advise(tmpSinkHelper, out tmpCookie);
				tmpSinkHelper.m_dwCookie = tmpCookie;
				tmpSinkHelper.m_OnInitDialogDelegate = value;
				m_aEventSinkHelpers.Add(tmpSinkHelper);
			}
		}

		remove
		{
			lock (this)
			{
				if (m_aEventSinkHelpers == null) return;
				int iLast = m_aEventSinkHelpers.Count;
				for (int i = 0; i < iLast; i++)
				{
					_IBrowseFoldersDlgEvents_SinkHelper tmpSinkHelper =
						(_IBrowseFoldersDlgEvents_SinkHelper) m_aEventSinkHelpers[i];
					if (tmpSinkHelper.m_OnInitDialogDelegate != null && tmpSinkHelper.m_OnInitDialogDelegate.Equals(value))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
						if (iLast <= 1)
						{
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
		} }

		public _IBrowseFoldersDlgEvents_EventProvider(object container)
		{
			// The cast throws InvalidCastException if the container does not implement
			// IConnectionPointContainer, and nothing is advised until the first add.
			m_ConnectionPointContainer =
				(System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)
				container;
		}

		public void Dispose()
		{
			// Unadvises the sinks still subscribed and releases the connection point, then
			// suppresses the finalizer.
			lock (this)
			{
				// A second Dispose, or one before any add, finds the connection point null and
				// goes straight to SuppressFinalize.
				if (m_ConnectionPoint != null)
				{
					int iLast = m_aEventSinkHelpers.Count;
					for (int i = 0; i < iLast; i++)
					{
						_IBrowseFoldersDlgEvents_SinkHelper tmpSinkHelper =
							(_IBrowseFoldersDlgEvents_SinkHelper) m_aEventSinkHelpers[i];
						m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
					}
					Marshal.ReleaseComObject(m_ConnectionPoint);
					m_ConnectionPoint = null;
					m_aEventSinkHelpers = null;
				}
			}
			System.GC.SuppressFinalize(this);
		}
	}
}
