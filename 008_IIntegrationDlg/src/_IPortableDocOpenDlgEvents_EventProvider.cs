/*
 * Relays OnOK, OnCancel and OnInitDialog from a COM event source to .NET delegates through one
 * connection point shared by all three events. Init runs lazily on the first add and pairs the
 * connection point it finds with an empty list of sink helpers. Init sets the two together, and
 * they are nulled together when the last helper is removed or Dispose runs. Adds append an advised
 * helper with its cookie, removes unadvise and drop one helper, and every accessor locks on the
 * instance.
 */
using System.Runtime.InteropServices;

namespace IIntegrationDlg
{
	internal sealed partial class _IPortableDocOpenDlgEvents_EventProvider : _IPortableDocOpenDlgEvents_Event,
		System.IDisposable
	{
		private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
		/// <summary>
		/// Holds one sink helper per subscription across all three events, and is null before the
		/// first add and after the connection point is released.
		/// </summary>
		private System.Collections.ArrayList m_aEventSinkHelpers;

		private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

		private void Init()
		{
			System.Runtime.InteropServices.ComTypes.IConnectionPoint tempConnectionPoint = null;
			System.Guid tmpGuid = new System.Guid(new byte[] { 0x83, 0xE3, 0xDC, 0x59, 0xE6, 0x01,
				0xD4, 0x11, 0x81, 0x52, 0x00, 0xC0, 0x4F, 0x61, 0x0D, 0x7A });
			m_ConnectionPointContainer.FindConnectionPoint(ref tmpGuid,
				out tempConnectionPoint);
			m_ConnectionPoint = tempConnectionPoint;
			// A fresh list is made each time Init runs, because the release paths null it together
			// with the connection point.
			m_aEventSinkHelpers = new System.Collections.ArrayList();
		}

		public event _IPortableDocOpenDlgEvents_OnOKEventHandler OnOK { add
		{
			lock (this)
			{
				if (m_ConnectionPoint == null)
				{
					Init();
				}
				_IPortableDocOpenDlgEvents_SinkHelper tmpSinkHelper = new
					_IPortableDocOpenDlgEvents_SinkHelper();
				int tmpCookie;
				m_ConnectionPoint.Advise(tmpSinkHelper, out tmpCookie);
				// The cookie returned by Advise is kept on the helper so that remove and Dispose
				// can unadvise exactly this subscription.
				tmpSinkHelper.m_dwCookie = tmpCookie;
				tmpSinkHelper.m_OnOKDelegate = value;
				m_aEventSinkHelpers.Add(tmpSinkHelper);
			}
		}

		remove
		{
			lock (this)
			{
				// Removing before any add, or after the connection point was released, returns
				// without effect.
				if (m_aEventSinkHelpers == null) return;
				// Count is read before RemoveAt, so a value of 1 means the helper found is the
				// last one for any of the three events.
				int iLast = m_aEventSinkHelpers.Count;
				for (int i = 0; i < iLast; i++)
				{
					_IPortableDocOpenDlgEvents_SinkHelper tmpSinkHelper =
						(_IPortableDocOpenDlgEvents_SinkHelper) m_aEventSinkHelpers[i];
					if (tmpSinkHelper.m_OnOKDelegate != null && tmpSinkHelper.m_OnOKDelegate.Equals(value))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
						if (iLast <= 1)
						{
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
						}
						// Stops right after RemoveAt, since the list is now shorter than iLast.
						break;
					}
				}
			}
		} }

		/// <summary>
		/// Same pattern as OnOK, but each helper carries only the OnCancel delegate and is matched
		/// only by this remove.
		/// </summary>
		public event _IPortableDocOpenDlgEvents_OnCancelEventHandler OnCancel { add
		{
			lock (this)
			{
				if (m_ConnectionPoint == null)
				{
					Init();
				}
				_IPortableDocOpenDlgEvents_SinkHelper tmpSinkHelper = new
					_IPortableDocOpenDlgEvents_SinkHelper();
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
					_IPortableDocOpenDlgEvents_SinkHelper tmpSinkHelper =
						(_IPortableDocOpenDlgEvents_SinkHelper) m_aEventSinkHelpers[i];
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

		/// <summary>
		/// Same pattern for OnInitDialog, sharing the connection point and list with the other two
		/// events.
		/// </summary>
		public event _IPortableDocOpenDlgEvents_OnInitDialogEventHandler OnInitDialog { add
		{
			lock (this)
			{
				if (m_ConnectionPoint == null)
				{
					Init();
				}
				_IPortableDocOpenDlgEvents_SinkHelper tmpSinkHelper = new
					_IPortableDocOpenDlgEvents_SinkHelper();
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
					_IPortableDocOpenDlgEvents_SinkHelper tmpSinkHelper =
						(_IPortableDocOpenDlgEvents_SinkHelper) m_aEventSinkHelpers[i];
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

		public _IPortableDocOpenDlgEvents_EventProvider(object container)
		{
			// Only stores the container, and FindConnectionPoint is not called until the first add
			// reaches Init.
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
				if (m_ConnectionPoint != null)
				{
					int iLast = m_aEventSinkHelpers.Count;
					for (int i = 0; i < iLast; i++)
					{
						_IPortableDocOpenDlgEvents_SinkHelper tmpSinkHelper =
							(_IPortableDocOpenDlgEvents_SinkHelper) m_aEventSinkHelpers[i];
						m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
					}
					// Releasing here and nulling both fields means a later add calls Init again
					// and advises on a newly found connection point.
					Marshal.ReleaseComObject(m_ConnectionPoint);
					m_ConnectionPoint = null;
					m_aEventSinkHelpers = null;
				}
			}
			System.GC.SuppressFinalize(this);
		}
	}
}
