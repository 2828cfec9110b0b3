/*
 * Lets managed code subscribe to the OnSend, OnOpen and OnClose events of a COM object through its
 * connection point. The constructor only stores the container; the connection point and the helper
 * list are fetched and created lazily by Init on the first add. Each add advises a new sink helper
 * that carries one delegate and its cookie, and each remove unadvises the first matching helper.
 * When the last helper is removed or Dispose runs, the connection point is released and both
 * fields are cleared, so a later add starts over through Init.
 */
namespace CalneMex
{
	internal sealed class IiManMailScriptObjEvents_EventProvider : global::System.IDisposable, global::CalneMex.IiManMailScriptObjEvents_Event
	{
		private global::System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

		private global::System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;

		private global::System.Collections.ArrayList m_aEventSinkHelpers;

		/// <summary>
		/// Called only from an add accessor while the lock is held and m_ConnectionPoint is null;
		/// it replaces any earlier helper list with an empty one.
		/// </summary>
		private void Init()
		{
			global::System.Runtime.InteropServices.ComTypes.IConnectionPoint point = null;
			// Identifies the event interface whose connection point is requested from the
			// container.
			global::System.Guid riid = new global::System.Guid(new byte[] { 200, 62, 218, 107, 8, 73, 215, 17, 129, 212, 0, 192, 79, 121, 14, 135 });
			m_ConnectionPointContainer.FindConnectionPoint(ref riid, out point);
			m_ConnectionPoint = point;
			m_aEventSinkHelpers = new global::System.Collections.ArrayList();
		}

		public event global::CalneMex.IiManMailScriptObjEvents_OnSendEventHandler OnSend { add
		{
			global::CalneMex.IiManMailScriptObjEvents_SinkHelper helper;
			int cookie;
			// Locking on this serializes add, remove and Dispose, which all read and reset the
			// same two fields.
			lock (this)
			{
				// Null both before the first add and after the last removal or Dispose, so Init
				// runs again in those cases.
				if (m_ConnectionPoint == null)
				{
					Init();
				}
				helper = new global::CalneMex.IiManMailScriptObjEvents_SinkHelper();
				cookie = 0;
				// Advise returns the cookie that Unadvise needs later, so it is stored on the
				// helper kept in the list.
				m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				helper.m_OnSendDelegate = value;
				m_aEventSinkHelpers.Add(helper);
			}
		}

		remove
		{
			lock (this)
			{
				// Null after Dispose or after the last helper was removed; removing then does
				// nothing.
				if (m_aEventSinkHelpers == null)
				{
					return;
				}
				int count = m_aEventSinkHelpers.Count;
				int index = 0;
				if (0 >= count)
				{
					return;
				}
				do
				{
					global::CalneMex.IiManMailScriptObjEvents_SinkHelper helper = (global::CalneMex.IiManMailScriptObjEvents_SinkHelper)m_aEventSinkHelpers[index];
					// The null check skips helpers that carry no send delegate. Only the first
					// equal delegate is removed, so a handler added twice needs two removes.
					if (helper.m_OnSendDelegate != null && helper.m_OnSendDelegate.Equals(value))
					{
						m_aEventSinkHelpers.RemoveAt(index);
						m_ConnectionPoint.Unadvise(helper.m_dwCookie);
						// The count was taken before RemoveAt. For example, with one helper the
						// count is 1, the list is now empty, and the connection point is released.
						if (count <= 1)
						{
							global::System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
						}
						break;
					}
					index++;
				}
				while (index < count);
			}
		} }

		/// <summary>
		/// Works like OnSend, but stores and matches the open delegate.
		/// </summary>
		public event global::CalneMex.IiManMailScriptObjEvents_OnOpenEventHandler OnOpen { add
		{
			global::CalneMex.IiManMailScriptObjEvents_SinkHelper helper;
			int cookie;
			lock (this)
			{
				if (m_ConnectionPoint == null)
				{
					Init();
				}
				helper = new global::CalneMex.IiManMailScriptObjEvents_SinkHelper();
				cookie = 0;
				m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				helper.m_OnOpenDelegate = value;
				m_aEventSinkHelpers.Add(helper);
			}
		}

		remove
		{
			lock (this)
			{
				if (m_aEventSinkHelpers == null)
				{
					return;
				}
				int count = m_aEventSinkHelpers.Count;
				int index = 0;
				if (0 >= count)
				{
					return;
				}
				do
				{
					global::CalneMex.IiManMailScriptObjEvents_SinkHelper helper = (global::CalneMex.IiManMailScriptObjEvents_SinkHelper)m_aEventSinkHelpers[index];
					if (helper.m_OnOpenDelegate != null && helper.m_OnOpenDelegate.Equals(value))
					{
						m_aEventSinkHelpers.RemoveAt(index);
						m_ConnectionPoint.Unadvise(helper.m_dwCookie);
						if (count <= 1)
						{
							global::System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
						}
						break;
					}
					index++;
				}
				while (index < count);
			}
		} }

		/// <summary>
		/// Works like OnSend, but stores and matches the close delegate.
		/// </summary>
		public event global::CalneMex.IiManMailScriptObjEvents_OnCloseEventHandler OnClose { add
		{
			global::CalneMex.IiManMailScriptObjEvents_SinkHelper helper;
			int cookie;
			lock (this)
			{
				if (m_ConnectionPoint == null)
				{
					Init();
				}
				helper = new global::CalneMex.IiManMailScriptObjEvents_SinkHelper();
				cookie = 0;
				m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				helper.m_OnCloseDelegate = value;
				m_aEventSinkHelpers.Add(helper);
			}
		}

		remove
		{
			lock (this)
			{
				if (m_aEventSinkHelpers == null)
				{
					return;
				}
				int count = m_aEventSinkHelpers.Count;
				int index = 0;
				if (0 >= count)
				{
					return;
				}
				do
				{
					global::CalneMex.IiManMailScriptObjEvents_SinkHelper helper = (global::CalneMex.IiManMailScriptObjEvents_SinkHelper)m_aEventSinkHelpers[index];
					if (helper.m_OnCloseDelegate != null && helper.m_OnCloseDelegate.Equals(value))
					{
						m_aEventSinkHelpers.RemoveAt(index);
						m_ConnectionPoint.Unadvise(helper.m_dwCookie);
						if (count <= 1)
						{
							global::System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
						}
						break;
					}
					index++;
				}
				while (index < count);
			}
		} }

		public IiManMailScriptObjEvents_EventProvider(object connectionPointContainer)
		{
			// The cast throws InvalidCastException if the object does not implement
			// IConnectionPointContainer; no connection point is looked up yet.
			m_ConnectionPointContainer = (global::System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)connectionPointContainer;
		}

		/// <summary>
		/// Unadvises every remaining helper by its cookie, then releases the connection point;
		/// calling it again finds the fields null and skips that work.
		/// </summary>
		public void Dispose()
		{
			lock (this)
			{
				if (m_ConnectionPoint != null)
				{
					if (m_aEventSinkHelpers != null)
					{
						foreach (global::CalneMex.IiManMailScriptObjEvents_SinkHelper helper in m_aEventSinkHelpers)
						{
							m_ConnectionPoint.Unadvise(helper.m_dwCookie);
						}
						m_aEventSinkHelpers = null;
					}
					global::System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
					m_ConnectionPoint = null;
				}
			}
			global::System.GC.SuppressFinalize(this);
		}
	}
}
