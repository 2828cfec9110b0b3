/*
 * Exposes OnOK, OnCancel and OnInitDialog as .NET events backed by Advise and Unadvise calls on a
 * single COM connection point. Each subscriber's delegate is wrapped in its own sink helper,
 * advised, and kept in a list with its cookie. Removing a delegate unadvises its helper, and the
 * connection point is released when the list empties or Dispose runs. Init must run before any
 * Advise, and the add accessors ensure this by checking the connection point first.
 */
using System.Runtime.InteropServices;

namespace IIntegrationDlg
{
	internal sealed partial class _ISendOptionsDlgEvents_EventProvider : _ISendOptionsDlgEvents_Event,
		System.IDisposable
	{
		private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
		private System.Collections.ArrayList m_aEventSinkHelpers;

		/// <summary>
		/// Tested by the add accessors to decide whether Init must run, and by Dispose to decide
		/// whether anything needs unadvising.
		/// </summary>
		private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

		private void Init()
		{
			System.Runtime.InteropServices.ComTypes.IConnectionPoint tempConnectionPoint = null;
			// These bytes form the interface ID passed to FindConnectionPoint, which returns the
			// matching connection point through the out parameter.
			System.Guid tmpGuid = new System.Guid(new byte[] { 0xD8, 0xC8, 0x61, 0xB9, 0xF5, 0x01,
				0x41, 0x4C, 0x86, 0xC1, 0xC0, 0x29, 0x9D, 0x13, 0xC1, 0x4C });
			m_ConnectionPointContainer.FindConnectionPoint(ref tmpGuid,
				out tempConnectionPoint);
			m_ConnectionPoint = tempConnectionPoint;
			m_aEventSinkHelpers = new System.Collections.ArrayList();
		}

		public event _ISendOptionsDlgEvents_OnOKEventHandler OnOK { add
		{
			// Locking the instance serializes this add with the other events' accessors and with
			// Dispose, which all touch the same two fields.
			lock (this)
			{
				if (m_ConnectionPoint == null)
				{
					Init();
				}
				_ISendOptionsDlgEvents_SinkHelper tmpSinkHelper = new
					_ISendOptionsDlgEvents_SinkHelper();
				int tmpCookie;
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
					_ISendOptionsDlgEvents_SinkHelper tmpSinkHelper =
						(_ISendOptionsDlgEvents_SinkHelper) m_aEventSinkHelpers[i];
					// Delegate equality compares target and method, so an equivalent new delegate
					// still matches, and only the first matching helper is removed.
					if (tmpSinkHelper.m_OnOKDelegate != null && tmpSinkHelper.m_OnOKDelegate.Equals(value))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
						// Example: with three OnOK handlers, removing one sees iLast 3 and keeps
						// the connection, and only the removal that finds iLast 1 releases it.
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

		public event _ISendOptionsDlgEvents_OnCancelEventHandler OnCancel { add
		{
			lock (this)
			{
				if (m_ConnectionPoint == null)
				{
					Init();
				}
				_ISendOptionsDlgEvents_SinkHelper tmpSinkHelper = new
					_ISendOptionsDlgEvents_SinkHelper();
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
				// A remove with nothing subscribed returns here instead of touching a null list.
				if (m_aEventSinkHelpers == null) return;
				int iLast = m_aEventSinkHelpers.Count;
				for (int i = 0; i < iLast; i++)
				{
					_ISendOptionsDlgEvents_SinkHelper tmpSinkHelper =
						(_ISendOptionsDlgEvents_SinkHelper) m_aEventSinkHelpers[i];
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
		/// Same add pattern for OnInitDialog, where each subscription costs one Advise and one
		/// cookie on the shared connection point.
		/// </summary>
		public event _ISendOptionsDlgEvents_OnInitDialogEventHandler OnInitDialog { add
		{
			lock (this)
			{
				if (m_ConnectionPoint == null)
				{
					Init();
				}
				_ISendOptionsDlgEvents_SinkHelper tmpSinkHelper = new
					_ISendOptionsDlgEvents_SinkHelper();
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
					_ISendOptionsDlgEvents_SinkHelper tmpSinkHelper =
						(_ISendOptionsDlgEvents_SinkHelper) m_aEventSinkHelpers[i];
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

		public _ISendOptionsDlgEvents_EventProvider(object container)
		{
			// Throws InvalidCastException at construction if the container is not a
			// connection-point container.
			m_ConnectionPointContainer =
				(System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)
				container;
		}

		public void Dispose()
		{
			lock (this)
			{
				if (m_ConnectionPoint != null)
				{
					// Unadvises every remaining helper, whatever event it serves, using the
					// cookies saved at add time, before the connection point is released.
					int iLast = m_aEventSinkHelpers.Count;
					for (int i = 0; i < iLast; i++)
					{
						_ISendOptionsDlgEvents_SinkHelper tmpSinkHelper =
							(_ISendOptionsDlgEvents_SinkHelper) m_aEventSinkHelpers[i];
						m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
					}
					Marshal.ReleaseComObject(m_ConnectionPoint);
					m_ConnectionPoint = null;
					m_aEventSinkHelpers = null;
				}
			}
			// Runs whether or not anything was released, so a repeated Dispose only repeats this
			// call.
			System.GC.SuppressFinalize(this);
		}
	}
}
