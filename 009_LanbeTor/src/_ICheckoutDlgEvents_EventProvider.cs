/*
 * Bridges COM connection-point events from an object that exposes IConnectionPointContainer to the
 * .NET events OnOK, OnCancel and OnInitDialog. The first add looks up the connection point. Each
 * add then creates a separate sink helper, registers it with Advise, and stores it in a list
 * together with its cookie. Remove finds the first helper holding an equal delegate and unadvises
 * it; if that helper was the last one, it also releases the connection point and drops the list,
 * so a later add starts over. Dispose unadvises every remaining helper, and add, remove and
 * Dispose all lock on the provider instance.
 */
using System;
using System.Runtime.InteropServices.ComTypes;
using System.Runtime.InteropServices;
using System.Collections;

namespace LanbeTor
{
	internal sealed partial class _ICheckoutDlgEvents_EventProvider: _ICheckoutDlgEvents_Event, System.IDisposable
	{

		/// <summary>
		/// Kept for the provider's whole life, so Init can run again after the connection point has
		/// been released by the last remove or by Dispose.
		/// </summary>
		private IConnectionPointContainer m_ConnectionPointContainer;

		/// <summary>
		/// Holds one sink helper per add. It is created in Init and set to null together with
		/// m_ConnectionPoint.
		/// </summary>
		private ArrayList m_aEventSinkHelpers;

		private IConnectionPoint m_ConnectionPoint;

		private void Init()
		{
			IConnectionPoint connectionPoint = null;
			// Interface ID of the event interface whose connection point is requested from the
			// container.
			System.Guid eventsGuid = new System.Guid(new byte[]{183, 81, 12, 116, 55, 72, 210, 17, 166, 221, 0, 96, 8, 58, 148, 45});
			m_ConnectionPointContainer.FindConnectionPoint(ref eventsGuid, out connectionPoint);
			m_ConnectionPoint = connectionPoint;

			m_aEventSinkHelpers = new ArrayList();
		}

		/// <summary>
		/// Adding the same handler twice advises two helpers with two different cookies, and each
		/// remove then takes away only one of them.
		/// </summary>
		public event _ICheckoutDlgEvents_OnOKEventHandler OnOK { add
		{
			lock (this)
			{
				if ((m_ConnectionPoint == null))
				{
					this.Init();
				}

				_ICheckoutDlgEvents_SinkHelper l_EventSinkHelper = new _ICheckoutDlgEvents_SinkHelper();

				int l_iCookie = 0;
				// If Advise throws, the helper is never put in the list, so the list holds only
				// helpers that have a cookie.
				m_ConnectionPoint.Advise(l_EventSinkHelper, out l_iCookie);

				l_EventSinkHelper.m_dwCookie = l_iCookie;
				l_EventSinkHelper.m_OnOKDelegate = value;
				m_aEventSinkHelpers.Add(l_EventSinkHelper);
			}
		}

		remove
		{
			lock (this)
			{
				if ((m_aEventSinkHelpers != null))
				{
					// The count is taken before removal, so a value of 1 means the matched helper
					// was the only one left, which triggers the release of the connection point
					// below.
					int l_iSinkCount = m_aEventSinkHelpers.Count;
					for (int l_iSinkIndex = 0; (l_iSinkIndex < l_iSinkCount); l_iSinkIndex = (l_iSinkIndex + 1))
					{

						_ICheckoutDlgEvents_SinkHelper l_EventSinkHelper = (_ICheckoutDlgEvents_SinkHelper)m_aEventSinkHelpers[l_iSinkIndex];
						// Helpers created by the other two events hold null in this field and are
						// skipped; Equals matches a delegate with the same target and method.
						if (((l_EventSinkHelper.m_OnOKDelegate != null) && l_EventSinkHelper.m_OnOKDelegate.Equals(value)))
						{
							m_aEventSinkHelpers.RemoveAt(l_iSinkIndex);
							m_ConnectionPoint.Unadvise(l_EventSinkHelper.m_dwCookie);

							if ((l_iSinkCount == 1))
							{
								Marshal.ReleaseComObject(m_ConnectionPoint);
								m_ConnectionPoint = null;
								m_aEventSinkHelpers = null;
							}

							// Only the first match is removed, and removing a handler that was
							// never added changes nothing.
							break;
						}
					}
				}
			}
		} }

		public event _ICheckoutDlgEvents_OnCancelEventHandler OnCancel { add
		{
			lock (this)
			{
				if ((m_ConnectionPoint == null))
				{
					this.Init();
				}

				_ICheckoutDlgEvents_SinkHelper l_EventSinkHelper = new _ICheckoutDlgEvents_SinkHelper();

				int l_iCookie = 0;
				m_ConnectionPoint.Advise(l_EventSinkHelper, out l_iCookie);

				l_EventSinkHelper.m_dwCookie = l_iCookie;
				l_EventSinkHelper.m_OnCancelDelegate = value;
				m_aEventSinkHelpers.Add(l_EventSinkHelper);
			}
		}

		remove
		{
			lock (this)
			{
				if ((m_aEventSinkHelpers != null))
				{
					int l_iSinkCount = m_aEventSinkHelpers.Count;
					for (int l_iSinkIndex = 0; (l_iSinkIndex < l_iSinkCount); l_iSinkIndex = (l_iSinkIndex + 1))
					{

						_ICheckoutDlgEvents_SinkHelper l_EventSinkHelper = (_ICheckoutDlgEvents_SinkHelper)m_aEventSinkHelpers[l_iSinkIndex];
						if (((l_EventSinkHelper.m_OnCancelDelegate != null) && l_EventSinkHelper.m_OnCancelDelegate.Equals(value)))
						{
							m_aEventSinkHelpers.RemoveAt(l_iSinkIndex);
							m_ConnectionPoint.Unadvise(l_EventSinkHelper.m_dwCookie);

							if ((l_iSinkCount == 1))
							{
								Marshal.ReleaseComObject(m_ConnectionPoint);
								m_ConnectionPoint = null;
								m_aEventSinkHelpers = null;
							}

							break;
						}
					}
				}
			}
		} }

		public event _ICheckoutDlgEvents_OnInitDialogEventHandler OnInitDialog { add
		{
			lock (this)
			{
				if ((m_ConnectionPoint == null))
				{
					this.Init();
				}

				_ICheckoutDlgEvents_SinkHelper l_EventSinkHelper = new _ICheckoutDlgEvents_SinkHelper();

				int l_iCookie = 0;
				m_ConnectionPoint.Advise(l_EventSinkHelper, out l_iCookie);

				l_EventSinkHelper.m_dwCookie = l_iCookie;
				l_EventSinkHelper.m_OnInitDialogDelegate = value;
				m_aEventSinkHelpers.Add(l_EventSinkHelper);
			}
		}

		remove
		{
			lock (this)
			{
				if ((m_aEventSinkHelpers != null))
				{
					int l_iSinkCount = m_aEventSinkHelpers.Count;
					for (int l_iSinkIndex = 0; (l_iSinkIndex < l_iSinkCount); l_iSinkIndex = (l_iSinkIndex + 1))
					{

						_ICheckoutDlgEvents_SinkHelper l_EventSinkHelper = (_ICheckoutDlgEvents_SinkHelper)m_aEventSinkHelpers[l_iSinkIndex];
						if (((l_EventSinkHelper.m_OnInitDialogDelegate != null) && l_EventSinkHelper.m_OnInitDialogDelegate.Equals(value)))
						{
							m_aEventSinkHelpers.RemoveAt(l_iSinkIndex);
							m_ConnectionPoint.Unadvise(l_EventSinkHelper.m_dwCookie);

							if ((l_iSinkCount == 1))
							{
								Marshal.ReleaseComObject(m_ConnectionPoint);
								m_ConnectionPoint = null;
								m_aEventSinkHelpers = null;
							}

							break;
						}
					}
				}
			}
		} }

		public _ICheckoutDlgEvents_EventProvider(object connectionPointContainer)
		{
			m_ConnectionPointContainer = ((IConnectionPointContainer)(connectionPointContainer));
		}

		public void Dispose()
		{
			lock (this)
			{
				if ((m_ConnectionPoint != null))
				{
					// Unadvises every helper, whichever event it serves, before releasing the
					// connection point. A second Dispose finds the connection point null and does
					// nothing.
					int l_iSinkCount = m_aEventSinkHelpers.Count;
					for (int l_iSinkIndex = 0; (l_iSinkIndex < l_iSinkCount); l_iSinkIndex = (l_iSinkIndex + 1))
					{
						_ICheckoutDlgEvents_SinkHelper l_EventSinkHelper = (_ICheckoutDlgEvents_SinkHelper)m_aEventSinkHelpers[l_iSinkIndex];
						m_ConnectionPoint.Unadvise(l_EventSinkHelper.m_dwCookie);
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
