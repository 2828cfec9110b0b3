/*
 * Bridges COM connection-point events from dialog and command event sources to .NET delegates.
 * Each event provider wraps an object cast to IConnectionPointContainer. The first handler added
 * looks up one connection point and creates a helper list; every add then creates a new sink
 * helper, advises it to get a cookie, and stores the delegate in it. The COM source calls the
 * sink's methods, which forward their argument to the stored delegate when one is set. Remove
 * unadvises the first helper whose delegate matches, and removing the last helper, or calling
 * Dispose, releases the connection point so a later add starts over, all under a lock on the
 * provider itself.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Security.Permissions;

namespace LanbeTor
{

	/// <summary>
	/// Receives calls from the COM source for the check-in dialog events; ClassInterfaceType.None
	/// exposes to COM only the implemented event interface, not a class interface of its own.
	/// </summary>
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[ClassInterface(ClassInterfaceType.None)]
	public sealed class _ICheckinDlgEvents_SinkHelper : _ICheckinDlgEvents 
	{ 
		/// <summary>
		/// Set only by the provider's OnOK add accessor; a helper created for another event leaves
		/// this null, so its OnOK callback does nothing.
		/// </summary>
		public _ICheckinDlgEvents_OnOKEventHandler m_OnOKDelegate; 
		public _ICheckinDlgEvents_OnCancelEventHandler m_OnCancelDelegate; 
		public _ICheckinDlgEvents_OnInitDialogEventHandler m_OnInitDialogDelegate; 
		/// <summary>
		/// Cookie returned by Advise for this helper; the provider passes it back to Unadvise, so
		/// it must stay unchanged while the helper is in the provider's list.
		/// </summary>
		public int m_dwCookie; 
		/// <summary>
		/// Forwards the argument unchanged; the null check turns callbacks for events this helper
		/// was not created for into no-ops.
		/// </summary>
		public void OnOK(object InitResults) 
		{ 
			if (m_OnOKDelegate != null) 
				m_OnOKDelegate.Invoke(InitResults); 
		} 
		public void OnCancel(object InitResults) 
		{ 
			if (m_OnCancelDelegate != null) 
				m_OnCancelDelegate.Invoke(InitResults); 
		} 
		public void OnInitDialog(object CheckinInfo) 
		{ 
			if (m_OnInitDialogDelegate != null) 
				m_OnInitDialogDelegate.Invoke(CheckinInfo); 
		} 
		/// <summary>
		/// Only this assembly can construct helpers; the provider fills in the cookie and exactly
		/// one delegate after construction.
		/// </summary>
		internal _ICheckinDlgEvents_SinkHelper() 
		{ 
			m_dwCookie = 0; 
			m_OnOKDelegate = null; 
			m_OnCancelDelegate = null; 
			m_OnInitDialogDelegate = null; 
		} 
	} 


	/// <summary>
	/// Turns adds and removes on three .NET events into Advise and Unadvise calls on a single
	/// connection point of the wrapped container, with one sink helper per added handler.
	/// </summary>
	internal sealed class _ICheckinDlgEvents_EventProvider : _ICheckinDlgEvents_Event, IDisposable 
	{ 
		/// <summary>
		/// Set by the constructor and never cleared, so the connection point can be looked up again
		/// after it has been released.
		/// </summary>
		private IConnectionPointContainer m_ConnectionPointContainer; 
		/// <summary>
		/// Helpers for all three events share this list; it is null before the first add and again
		/// after the last remove or Dispose, and the remove accessors treat null as nothing to
		/// remove.
		/// </summary>
		private System.Collections.ArrayList m_aEventSinkHelpers; 
		/// <summary>
		/// Non-null only between a completed Init and the next release; the add accessors test it
		/// to decide whether Init must run.
		/// </summary>
		private IConnectionPoint m_ConnectionPoint; 
		/// <summary>
		/// Looks up the connection point by the interface id built from the byte array and starts
		/// an empty helper list; it is called only from add accessors while the lock is held.
		/// </summary>
		private void Init() 
		{ 
			IConnectionPoint tmp;
			Guid g = new Guid(new byte[] {0xbf, 0x51, 0x0c, 0x74, 0x37, 0x48, 0xd2, 0x11, 0xa6, 0xdd, 0x00, 0x60, 0x08, 0x3a, 0x94, 0x2d});
			tmp = null;
			m_ConnectionPointContainer.FindConnectionPoint(ref g, out tmp);
			m_ConnectionPoint = tmp;
			// Created after the lookup, so if the lookup throws, both fields stay unset and the
			// next add tries Init again.
			m_aEventSinkHelpers = new System.Collections.ArrayList();
		} 

		/// <summary>
		/// Each add creates a fresh helper even for a delegate already added, so adding the same
		/// handler twice advises two sinks and the handler runs twice per event.
		/// </summary>
		public event _ICheckinDlgEvents_OnOKEventHandler OnOK { add
		{ 
			bool lockTaken = false; 
			try 
			{ 
				// Enter with ref lockTaken sets the flag only once the lock is held, so the
				// finally block releases only a lock that was actually taken.
				System.Threading.Monitor.Enter(this, ref lockTaken); 
				if (m_ConnectionPoint == null) 
				{ 
					Init(); 
				} 
				_ICheckinDlgEvents_SinkHelper _ICheckinDlgEvents_SinkHelper = new _ICheckinDlgEvents_SinkHelper(); 
				int cookie = 0; 
				// Advise hands the helper to the COM source and returns the cookie needed later
				// for Unadvise; if Advise throws, the helper is never added to the list.
				m_ConnectionPoint.Advise(_ICheckinDlgEvents_SinkHelper, out cookie); 
				_ICheckinDlgEvents_SinkHelper.m_dwCookie = cookie; 
				// The delegate is stored only after Advise returns; a callback arriving in between
				// finds a null delegate and does nothing.
				_ICheckinDlgEvents_SinkHelper.m_OnOKDelegate = value; 
				m_aEventSinkHelpers.Add(_ICheckinDlgEvents_SinkHelper); 
			} 
			finally 
			{ 
				if (lockTaken) 
					System.Threading.Monitor.Exit(this); 
			} 
		} 
		remove
		{ 
			bool lockTaken = false; 
			try 
			{ 
				System.Threading.Monitor.Enter(this, ref lockTaken); 
				// Null means no handler is registered since the last release, so removing anything
				// is a no-op.
				if (m_aEventSinkHelpers == null) 
				{ 
					return; 
				} 
				// cnt is the count before removal; it serves as the loop bound and, below, tells
				// whether the helper being removed is the last one.
				int cnt = m_aEventSinkHelpers.Count; 
				for (int index = 0; index < cnt; index++) 
				{ 
					_ICheckinDlgEvents_SinkHelper _ICheckinDlgEvents_SinkHelper = (_ICheckinDlgEvents_SinkHelper)m_aEventSinkHelpers[index]; 
					// Delegate.Equals compares target and method, so a separately created delegate
					// for the same method matches. Example: after adding A twice the list is
					// h1(A), h2(A); removing A matches h1 at index 0, unadvises its cookie, leaves
					// h2, and keeps the connection point because cnt was 2.
					if ((_ICheckinDlgEvents_SinkHelper.m_OnOKDelegate != null) && ((_ICheckinDlgEvents_SinkHelper.m_OnOKDelegate.Equals(value)) == true)) 
					{ 
						m_aEventSinkHelpers.RemoveAt(index); 
						m_ConnectionPoint.Unadvise(_ICheckinDlgEvents_SinkHelper.m_dwCookie); 
						// cnt of 1 means the list is now empty across all three events, so the
						// connection point is released and both fields nulled; a remaining helper
						// for any other event keeps it alive.
						if (cnt == 1) 
						{ 
							System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint); 
							m_ConnectionPoint = null; 
							m_aEventSinkHelpers = null; 
						} 
						// Stopping at the first match makes one remove undo exactly one add, and
						// also avoids indexing past the shortened list.
						break; 
					} 
				} 
			} 
			finally 
			{ 
				if (lockTaken) 
					System.Threading.Monitor.Exit(this); 
			} 
		}  }
		/// <summary>
		/// Same scheme as OnOK, with the delegate stored in m_OnCancelDelegate of a new helper.
		/// </summary>
		public event _ICheckinDlgEvents_OnCancelEventHandler OnCancel { add
		{ 
			bool lockTaken = false; 
			try 
			{ 
				System.Threading.Monitor.Enter(this, ref lockTaken); 
				if (m_ConnectionPoint == null) 
				{ 
					// Runs when no handler of any of the three events is registered, because they
					// share one connection point.
					Init(); 
				} 
				_ICheckinDlgEvents_SinkHelper _ICheckinDlgEvents_SinkHelper = new _ICheckinDlgEvents_SinkHelper(); 
				int cookie = 0; 
				m_ConnectionPoint.Advise(_ICheckinDlgEvents_SinkHelper, out cookie); 
				_ICheckinDlgEvents_SinkHelper.m_dwCookie = cookie; 
				_ICheckinDlgEvents_SinkHelper.m_OnCancelDelegate = value; 
				m_aEventSinkHelpers.Add(_ICheckinDlgEvents_SinkHelper); 
			} 
			finally 
			{ 
				if (lockTaken) 
					System.Threading.Monitor.Exit(this); 
			} 
		} 
		remove
		{ 
			bool lockTaken = false; 
			try 
			{ 
				System.Threading.Monitor.Enter(this, ref lockTaken); 
				if (m_aEventSinkHelpers == null) 
				{ 
					return; 
				} 
				int cnt = m_aEventSinkHelpers.Count; 
				for (int index = 0; index < cnt; index++) 
				{ 
					_ICheckinDlgEvents_SinkHelper _ICheckinDlgEvents_SinkHelper = (_ICheckinDlgEvents_SinkHelper)m_aEventSinkHelpers[index]; 
					// Helpers made for OnOK or OnInitDialog hold null in this field and are
					// skipped, so only a Cancel handler can be removed here.
					if ((_ICheckinDlgEvents_SinkHelper.m_OnCancelDelegate != null) && ((_ICheckinDlgEvents_SinkHelper.m_OnCancelDelegate.Equals(value)) == true)) 
					{ 
						m_aEventSinkHelpers.RemoveAt(index); 
						m_ConnectionPoint.Unadvise(_ICheckinDlgEvents_SinkHelper.m_dwCookie); 
						// Releases only when the removed helper was the sole entry in the shared
						// list.
						if (cnt == 1) 
						{ 
							System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint); 
							m_ConnectionPoint = null; 
							m_aEventSinkHelpers = null; 
						} 
						break; 
					} 
				} 
			} 
			finally 
			{ 
				if (lockTaken) 
					System.Threading.Monitor.Exit(this); 
			} 
		}  }
		/// <summary>
		/// Same scheme again, storing the delegate in m_OnInitDialogDelegate.
		/// </summary>
		public event _ICheckinDlgEvents_OnInitDialogEventHandler OnInitDialog { add
		{ 
			bool lockTaken = false; 
			try 
			{ 
				System.Threading.Monitor.Enter(this, ref lockTaken); 
				if (m_ConnectionPoint == null) 
				{ 
					Init(); 
				} 
				_ICheckinDlgEvents_SinkHelper _ICheckinDlgEvents_SinkHelper = new _ICheckinDlgEvents_SinkHelper(); 
				int cookie = 0; 
				m_ConnectionPoint.Advise(_ICheckinDlgEvents_SinkHelper, out cookie); 
				_ICheckinDlgEvents_SinkHelper.m_dwCookie = cookie; 
				_ICheckinDlgEvents_SinkHelper.m_OnInitDialogDelegate = value; 
				m_aEventSinkHelpers.Add(_ICheckinDlgEvents_SinkHelper); 
			} 
			finally 
			{ 
				if (lockTaken) 
					System.Threading.Monitor.Exit(this); 
			} 
		} 
		remove
		{ 
			bool lockTaken = false; 
			try 
			{ 
				System.Threading.Monitor.Enter(this, ref lockTaken); 
				if (m_aEventSinkHelpers == null) 
				{ 
					return; 
				} 
				int cnt = m_aEventSinkHelpers.Count; 
				for (int index = 0; index < cnt; index++) 
				{ 
					_ICheckinDlgEvents_SinkHelper _ICheckinDlgEvents_SinkHelper = (_ICheckinDlgEvents_SinkHelper)m_aEventSinkHelpers[index]; 
					// A handler that was never added finds no match, and the loop ends without
					// changing anything.
					if ((_ICheckinDlgEvents_SinkHelper.m_OnInitDialogDelegate != null) && ((_ICheckinDlgEvents_SinkHelper.m_OnInitDialogDelegate.Equals(value)) == true)) 
					{ 
						m_aEventSinkHelpers.RemoveAt(index); 
						m_ConnectionPoint.Unadvise(_ICheckinDlgEvents_SinkHelper.m_dwCookie); 
						if (cnt == 1) 
						{ 
							System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint); 
							m_ConnectionPoint = null; 
							m_aEventSinkHelpers = null; 
						} 
						break; 
					} 
				} 
			} 
			finally 
			{ 
				if (lockTaken) 
					System.Threading.Monitor.Exit(this); 
			} 
		}  }
		/// <summary>
		/// The container must support IConnectionPointContainer or this cast throws; no connection
		/// is made until the first add.
		/// </summary>
		public _ICheckinDlgEvents_EventProvider(object container) 
		{ 
			m_ConnectionPointContainer = (IConnectionPointContainer)container; 
		} 
		/// <summary>
		/// Unadvises every remaining helper, whichever event it serves, then releases the
		/// connection point; if nothing is connected, the lock is taken and released with no other
		/// effect.
		/// </summary>
		public void Dispose()
		{
			bool lockTaken = false; 
			try 
			{ 
				System.Threading.Monitor.Enter(this, ref lockTaken); 
				if (m_ConnectionPoint != null) 
				{ 
					// The helper list is non-null whenever the connection point is, since Init
					// sets both and every release clears both.
					int cnt = m_aEventSinkHelpers.Count; 
					for (int index = 0; index < cnt; index++) 
					{ 
						_ICheckinDlgEvents_SinkHelper _ICheckinDlgEvents_SinkHelper = (_ICheckinDlgEvents_SinkHelper)m_aEventSinkHelpers[index]; 
						m_ConnectionPoint.Unadvise(_ICheckinDlgEvents_SinkHelper.m_dwCookie); 
					} 
					System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint); 
					// With both fields null again, a later add re-runs Init on the same container
					// instead of failing.
					m_ConnectionPoint = null; 
					m_aEventSinkHelpers = null; 
				} 
			} 
			finally 
			{ 
				if (lockTaken) 
					System.Threading.Monitor.Exit(this); 
			} 
			// Runs after the lock is released, whether or not anything was connected.
			GC.SuppressFinalize(this);
		} 
	} 

	/// <summary>
	/// Sink for the password-change dialog events; it forwards each callback's argument unchanged
	/// to the matching delegate, or does nothing when that delegate is null.
	/// </summary>
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[ClassInterface(ClassInterfaceType.None)]
	public sealed class _IPasswordChangeDlgEvents_SinkHelper : _IPasswordChangeDlgEvents 
	{ 
		public _IPasswordChangeDlgEvents_OnOKEventHandler m_OnOKDelegate; 
		public _IPasswordChangeDlgEvents_OnCancelEventHandler m_OnCancelDelegate; 
		public _IPasswordChangeDlgEvents_OnInitDialogEventHandler m_OnInitDialogDelegate; 
		/// <summary>
		/// Cookie from Advise, kept for the provider's Unadvise call.
		/// </summary>
		public int m_dwCookie; 
		public void OnOK(object DlgService) 
		{ 
			if (m_OnOKDelegate != null) 
				m_OnOKDelegate.Invoke(DlgService); 
		} 
		public void OnCancel(object DlgService) 
		{ 
			if (m_OnCancelDelegate != null) 
				m_OnCancelDelegate.Invoke(DlgService); 
		} 
		public void OnInitDialog(object DlgService) 
		{ 
			if (m_OnInitDialogDelegate != null) 
				m_OnInitDialogDelegate.Invoke(DlgService); 
		} 
		/// <summary>
		/// Starts with no cookie and no delegates; the provider's add accessor sets the cookie and
		/// one delegate.
		/// </summary>
		internal _IPasswordChangeDlgEvents_SinkHelper() 
		{ 
			m_dwCookie = 0; 
			m_OnOKDelegate = null; 
			m_OnCancelDelegate = null; 
			m_OnInitDialogDelegate = null; 
		} 
	} 


	/// <summary>
	/// Provider for the password-change dialog events; its state, lazy lookup and lock handling
	/// match the check-in provider, with a different interface id in Init.
	/// </summary>
	internal sealed class _IPasswordChangeDlgEvents_EventProvider : _IPasswordChangeDlgEvents_Event, IDisposable 
	{ 
		private IConnectionPointContainer m_ConnectionPointContainer; 
		private System.Collections.ArrayList m_aEventSinkHelpers; 
		private IConnectionPoint m_ConnectionPoint; 
		private void Init() 
		{ 
			IConnectionPoint tmp;
			// Interface id of the event source whose connection point this provider advises.
			Guid g = new Guid(new byte[] {0x71, 0x45, 0x53, 0x3d, 0xcc, 0xe6, 0xd2, 0x11, 0xa6, 0xef, 0x00, 0x60, 0x08, 0x3a, 0x94, 0x2d});
			tmp = null;
			m_ConnectionPointContainer.FindConnectionPoint(ref g, out tmp);
			m_ConnectionPoint = tmp;
			// The helper list exists only alongside a found connection point.
			m_aEventSinkHelpers = new System.Collections.ArrayList();
		} 

		public event _IPasswordChangeDlgEvents_OnOKEventHandler OnOK { add
		{ 
			bool lockTaken = false; 
			try 
			{ 
				System.Threading.Monitor.Enter(this, ref lockTaken); 
				// The first add after construction or after a full release performs the lookup.
				if (m_ConnectionPoint == null) 
				{ 
					Init(); 
				} 
				_IPasswordChangeDlgEvents_SinkHelper _IPasswordChangeDlgEvents_SinkHelper = new _IPasswordChangeDlgEvents_SinkHelper(); 
				int cookie = 0; 
				// The cookie returned here is the only way to unadvise this sink later.
				m_ConnectionPoint.Advise(_IPasswordChangeDlgEvents_SinkHelper, out cookie); 
				_IPasswordChangeDlgEvents_SinkHelper.m_dwCookie = cookie; 
				_IPasswordChangeDlgEvents_SinkHelper.m_OnOKDelegate = value; 
				m_aEventSinkHelpers.Add(_IPasswordChangeDlgEvents_SinkHelper); 
			} 
			finally 
			{ 
				if (lockTaken) 
					System.Threading.Monitor.Exit(this); 
			} 
		} 
		remove
		{ 
			bool lockTaken = false; 
			try 
			{ 
				System.Threading.Monitor.Enter(this, ref lockTaken); 
				if (m_aEventSinkHelpers == null) 
				{ 
					return; 
				} 
				int cnt = m_aEventSinkHelpers.Count; 
				for (int index = 0; index < cnt; index++) 
				{ 
					_IPasswordChangeDlgEvents_SinkHelper _IPasswordChangeDlgEvents_SinkHelper = (_IPasswordChangeDlgEvents_SinkHelper)m_aEventSinkHelpers[index]; 
					// Only helpers holding an OK delegate equal to the one removed match.
					if ((_IPasswordChangeDlgEvents_SinkHelper.m_OnOKDelegate != null) && ((_IPasswordChangeDlgEvents_SinkHelper.m_OnOKDelegate.Equals(value)) == true)) 
					{ 
						m_aEventSinkHelpers.RemoveAt(index); 
						m_ConnectionPoint.Unadvise(_IPasswordChangeDlgEvents_SinkHelper.m_dwCookie); 
						// The last helper leaving the list releases the connection point.
						if (cnt == 1) 
						{ 
							System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint); 
							m_ConnectionPoint = null; 
							m_aEventSinkHelpers = null; 
						} 
						// One remove takes out at most one helper.
						break; 
					} 
				} 
			} 
			finally 
			{ 
				if (lockTaken) 
					System.Threading.Monitor.Exit(this); 
			} 
		}  }
		public event _IPasswordChangeDlgEvents_OnCancelEventHandler OnCancel { add
		{ 
			bool lockTaken = false; 
			try 
			{ 
				System.Threading.Monitor.Enter(this, ref lockTaken); 
				if (m_ConnectionPoint == null) 
				{ 
					Init(); 
				} 
				_IPasswordChangeDlgEvents_SinkHelper _IPasswordChangeDlgEvents_SinkHelper = new _IPasswordChangeDlgEvents_SinkHelper(); 
				int cookie = 0; 
				m_ConnectionPoint.Advise(_IPasswordChangeDlgEvents_SinkHelper, out cookie); 
				_IPasswordChangeDlgEvents_SinkHelper.m_dwCookie = cookie; 
				_IPasswordChangeDlgEvents_SinkHelper.m_OnCancelDelegate = value; 
				m_aEventSinkHelpers.Add(_IPasswordChangeDlgEvents_SinkHelper); 
			} 
			finally 
			{ 
				if (lockTaken) 
					System.Threading.Monitor.Exit(this); 
			} 
		} 
		remove
		{ 
			bool lockTaken = false; 
			try 
			{ 
				System.Threading.Monitor.Enter(this, ref lockTaken); 
				if (m_aEventSinkHelpers == null) 
				{ 
					return; 
				} 
				int cnt = m_aEventSinkHelpers.Count; 
				for (int index = 0; index < cnt; index++) 
				{ 
					_IPasswordChangeDlgEvents_SinkHelper _IPasswordChangeDlgEvents_SinkHelper = (_IPasswordChangeDlgEvents_SinkHelper)m_aEventSinkHelpers[index]; 
					// Helpers made for other events hold null here and are skipped.
					if ((_IPasswordChangeDlgEvents_SinkHelper.m_OnCancelDelegate != null) && ((_IPasswordChangeDlgEvents_SinkHelper.m_OnCancelDelegate.Equals(value)) == true)) 
					{ 
						m_aEventSinkHelpers.RemoveAt(index); 
						m_ConnectionPoint.Unadvise(_IPasswordChangeDlgEvents_SinkHelper.m_dwCookie); 
						if (cnt == 1) 
						{ 
							System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint); 
							m_ConnectionPoint = null; 
							m_aEventSinkHelpers = null; 
						} 
						break; 
					} 
				} 
			} 
			finally 
			{ 
				if (lockTaken) 
					System.Threading.Monitor.Exit(this); 
			} 
		}  }
		public event _IPasswordChangeDlgEvents_OnInitDialogEventHandler OnInitDialog { add
		{ 
			bool lockTaken = false; 
			try 
			{ 
				System.Threading.Monitor.Enter(this, ref lockTaken); 
				if (m_ConnectionPoint == null) 
				{ 
					Init(); 
				} 
				_IPasswordChangeDlgEvents_SinkHelper _IPasswordChangeDlgEvents_SinkHelper = new _IPasswordChangeDlgEvents_SinkHelper(); 
				int cookie = 0; 
				m_ConnectionPoint.Advise(_IPasswordChangeDlgEvents_SinkHelper, out cookie); 
				_IPasswordChangeDlgEvents_SinkHelper.m_dwCookie = cookie; 
				_IPasswordChangeDlgEvents_SinkHelper.m_OnInitDialogDelegate = value; 
				m_aEventSinkHelpers.Add(_IPasswordChangeDlgEvents_SinkHelper); 
			} 
			finally 
			{ 
				if (lockTaken) 
					System.Threading.Monitor.Exit(this); 
			} 
		} 
		remove
		{  
			bool lockTaken = false; 
			try 
			{ 
				System.Threading.Monitor.Enter(this, ref lockTaken); 
				if (m_aEventSinkHelpers == null) 
				{ 
					return; 
				} 
				int cnt = m_aEventSinkHelpers.Count; 
				for (int index = 0; index < cnt; index++) 
				{ 
					_IPasswordChangeDlgEvents_SinkHelper _IPasswordChangeDlgEvents_SinkHelper = (_IPasswordChangeDlgEvents_SinkHelper)m_aEventSinkHelpers[index]; 
					// Only a helper from an OnInitDialog add can match here.
					if ((_IPasswordChangeDlgEvents_SinkHelper.m_OnInitDialogDelegate != null) && ((_IPasswordChangeDlgEvents_SinkHelper.m_OnInitDialogDelegate.Equals(value)) == true)) 
					{ 
						m_aEventSinkHelpers.RemoveAt(index); 
						m_ConnectionPoint.Unadvise(_IPasswordChangeDlgEvents_SinkHelper.m_dwCookie); 
						if (cnt == 1) 
						{ 
							System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint); 
							m_ConnectionPoint = null; 
							m_aEventSinkHelpers = null; 
						} 
						break; 
					} 
				} 
			} 
			finally 
			{ 
				if (lockTaken) 
					System.Threading.Monitor.Exit(this); 
			} 
		}  }
		public _IPasswordChangeDlgEvents_EventProvider(object container) 
		{ 
			m_ConnectionPointContainer = (IConnectionPointContainer)container; 
		} 
		/// <summary>
		/// Unadvises all helpers across the three events and releases the connection point; calling
		/// it again does nothing because the connection point is then null.
		/// </summary>
		public void Dispose() 
		{ 
			bool lockTaken = false; 
			try 
			{ 
				System.Threading.Monitor.Enter(this, ref lockTaken); 
				if (m_ConnectionPoint != null) 
				{ 
					int cnt = m_aEventSinkHelpers.Count; 
					for (int index = 0; index < cnt; index++) 
					{ 
						_IPasswordChangeDlgEvents_SinkHelper _IPasswordChangeDlgEvents_SinkHelper = (_IPasswordChangeDlgEvents_SinkHelper)m_aEventSinkHelpers[index]; 
						m_ConnectionPoint.Unadvise(_IPasswordChangeDlgEvents_SinkHelper.m_dwCookie); 
					} 
					// Released only after every cookie has been unadvised.
					System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint); 
					m_ConnectionPoint = null; 
					m_aEventSinkHelpers = null; 
				} 
			} 
			finally 
			{ 
				if (lockTaken) 
					System.Threading.Monitor.Exit(this); 
			} 
			// Called after the lock has been released.
			GC.SuppressFinalize(this); 
		} 
	} 

	/// <summary>
	/// Sink for the local-app dialog events, forwarding each argument to the matching delegate when
	/// one is set.
	/// </summary>
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[ClassInterface(ClassInterfaceType.None)]
	public sealed class _ILocalAppDlgEvents_SinkHelper : _ILocalAppDlgEvents 
	{ 
		public _ILocalAppDlgEvents_OnOKEventHandler m_OnOKDelegate; 
		public _ILocalAppDlgEvents_OnCancelEventHandler m_OnCancelDelegate; 
		public _ILocalAppDlgEvents_OnInitDialogEventHandler m_OnInitDialogDelegate; 
		/// <summary>
		/// Cookie from Advise, passed back to Unadvise by the provider.
		/// </summary>
		public int m_dwCookie; 
		public void OnOK(object DlgService) 
		{ 
			if (m_OnOKDelegate != null) 
				m_OnOKDelegate.Invoke(DlgService); 
		} 
		public void OnCancel(object DlgService) 
		{ 
			if (m_OnCancelDelegate != null) 
				m_OnCancelDelegate.Invoke(DlgService); 
		} 
		public void OnInitDialog(object DlgService) 
		{ 
			if (m_OnInitDialogDelegate != null) 
				m_OnInitDialogDelegate.Invoke(DlgService); 
		} 
		internal _ILocalAppDlgEvents_SinkHelper() 
		{ 
			m_dwCookie = 0; 
			m_OnOKDelegate = null; 
			m_OnCancelDelegate = null; 
			m_OnInitDialogDelegate = null; 
		} 
	} 


	/// <summary>
	/// Provider for the local-app dialog events; it follows the same lazy lookup, per-handler
	/// helper and release-on-last-remove rules as the other two providers.
	/// </summary>
	internal sealed class _ILocalAppDlgEvents_EventProvider : _ILocalAppDlgEvents_Event, IDisposable 
	{ 
		private IConnectionPointContainer m_ConnectionPointContainer; 
		private System.Collections.ArrayList m_aEventSinkHelpers; 
		private IConnectionPoint m_ConnectionPoint; 
		private void Init() 
		{ 
			IConnectionPoint tmp;
			// Interface id of the event source this provider connects to.
			Guid g = new Guid(new byte[] {0xc6, 0x70, 0x0f, 0xbc, 0xe0, 0x03, 0xd3, 0x11, 0xad, 0x29, 0x00, 0xc0, 0x4f, 0x68, 0x03, 0xd0});
			tmp = null;
			m_ConnectionPointContainer.FindConnectionPoint(ref g, out tmp);
			m_ConnectionPoint = tmp;
			m_aEventSinkHelpers = new System.Collections.ArrayList();
		} 

		public event _ILocalAppDlgEvents_OnOKEventHandler OnOK { add
		{ 
			bool lockTaken = false; 
			try 
			{ 
				System.Threading.Monitor.Enter(this, ref lockTaken); 
				// Shared by all three events, so any one of them can trigger the lookup.
				if (m_ConnectionPoint == null) 
				{ 
					Init(); 
				} 
				_ILocalAppDlgEvents_SinkHelper _ILocalAppDlgEvents_SinkHelper = new _ILocalAppDlgEvents_SinkHelper(); 
				int cookie = 0; 
				// A failing Advise leaves the list unchanged.
				m_ConnectionPoint.Advise(_ILocalAppDlgEvents_SinkHelper, out cookie); 
				_ILocalAppDlgEvents_SinkHelper.m_dwCookie = cookie; 
				_ILocalAppDlgEvents_SinkHelper.m_OnOKDelegate = value; 
				m_aEventSinkHelpers.Add(_ILocalAppDlgEvents_SinkHelper); 
			} 
			finally 
			{ 
				if (lockTaken) 
					System.Threading.Monitor.Exit(this); 
			} 
		} 
		remove
		{ 
			bool lockTaken = false; 
			try 
			{ 
				System.Threading.Monitor.Enter(this, ref lockTaken); 
				if (m_aEventSinkHelpers == null) 
				{ 
					return; 
				} 
				int cnt = m_aEventSinkHelpers.Count; 
				for (int index = 0; index < cnt; index++) 
				{ 
					_ILocalAppDlgEvents_SinkHelper _ILocalAppDlgEvents_SinkHelper = (_ILocalAppDlgEvents_SinkHelper)m_aEventSinkHelpers[index]; 
					// Equality is by delegate value, not by helper identity.
					if ((_ILocalAppDlgEvents_SinkHelper.m_OnOKDelegate != null) && ((_ILocalAppDlgEvents_SinkHelper.m_OnOKDelegate.Equals(value)) == true)) 
					{ 
						m_aEventSinkHelpers.RemoveAt(index); 
						m_ConnectionPoint.Unadvise(_ILocalAppDlgEvents_SinkHelper.m_dwCookie); 
						// cnt counts helpers of all three events, so this is the last helper
						// overall.
						if (cnt == 1) 
						{ 
							System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint); 
							m_ConnectionPoint = null; 
							m_aEventSinkHelpers = null; 
						} 
						break; 
					} 
				} 
			} 
			finally 
			{ 
				if (lockTaken) 
					System.Threading.Monitor.Exit(this); 
			} 
		}  }
		public event _ILocalAppDlgEvents_OnCancelEventHandler OnCancel { add
		{ 
			bool lockTaken = false; 
			try 
			{ 
				System.Threading.Monitor.Enter(this, ref lockTaken); 
				if (m_ConnectionPoint == null) 
				{ 
					Init(); 
				} 
				_ILocalAppDlgEvents_SinkHelper _ILocalAppDlgEvents_SinkHelper = new _ILocalAppDlgEvents_SinkHelper(); 
				int cookie = 0; 
				m_ConnectionPoint.Advise(_ILocalAppDlgEvents_SinkHelper, out cookie); 
				_ILocalAppDlgEvents_SinkHelper.m_dwCookie = cookie; 
				_ILocalAppDlgEvents_SinkHelper.m_OnCancelDelegate = value; 
				m_aEventSinkHelpers.Add(_ILocalAppDlgEvents_SinkHelper); 
			} 
			finally 
			{ 
				if (lockTaken) 
					System.Threading.Monitor.Exit(this); 
			} 
		} 
		remove
		{ 
			bool lockTaken = false; 
			try 
			{ 
				System.Threading.Monitor.Enter(this, ref lockTaken); 
				if (m_aEventSinkHelpers == null) 
				{ 
					return; 
				} 
				int cnt = m_aEventSinkHelpers.Count; 
				for (int index = 0; index < cnt; index++) 
				{ 
					_ILocalAppDlgEvents_SinkHelper _ILocalAppDlgEvents_SinkHelper = (_ILocalAppDlgEvents_SinkHelper)m_aEventSinkHelpers[index]; 
					// Helpers for OK or InitDialog handlers are skipped.
					if ((_ILocalAppDlgEvents_SinkHelper.m_OnCancelDelegate != null) && ((_ILocalAppDlgEvents_SinkHelper.m_OnCancelDelegate.Equals(value)) == true)) 
					{ 
						m_aEventSinkHelpers.RemoveAt(index); 
						m_ConnectionPoint.Unadvise(_ILocalAppDlgEvents_SinkHelper.m_dwCookie); 
						if (cnt == 1) 
						{ 
							System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint); 
							m_ConnectionPoint = null; 
							m_aEventSinkHelpers = null; 
						} 
						break; 
					} 
				} 
			} 
			finally 
			{ 
				if (lockTaken) 
					System.Threading.Monitor.Exit(this); 
			} 
		}  }
		public event _ILocalAppDlgEvents_OnInitDialogEventHandler OnInitDialog { add
		{ 
			bool lockTaken = false; 
			try 
			{ 
				System.Threading.Monitor.Enter(this, ref lockTaken); 
				if (m_ConnectionPoint == null) 
				{ 
					Init(); 
				} 
				_ILocalAppDlgEvents_SinkHelper _ILocalAppDlgEvents_SinkHelper = new _ILocalAppDlgEvents_SinkHelper(); 
				int cookie = 0; 
				m_ConnectionPoint.Advise(_ILocalAppDlgEvents_SinkHelper, out cookie); 
				_ILocalAppDlgEvents_SinkHelper.m_dwCookie = cookie; 
				_ILocalAppDlgEvents_SinkHelper.m_OnInitDialogDelegate = value; 
				m_aEventSinkHelpers.Add(_ILocalAppDlgEvents_SinkHelper); 
			} 
			finally 
			{ 
				if (lockTaken) 
					System.Threading.Monitor.Exit(this); 
			} 
		} 
		remove
		{ 
			bool lockTaken = false; 
			try 
			{ 
				System.Threading.Monitor.Enter(this, ref lockTaken); 
				if (m_aEventSinkHelpers == null) 
				{ 
					return; 
				} 
				int cnt = m_aEventSinkHelpers.Count; 
				for (int index = 0; index < cnt; index++) 
				{ 
					_ILocalAppDlgEvents_SinkHelper _ILocalAppDlgEvents_SinkHelper = (_ILocalAppDlgEvents_SinkHelper)m_aEventSinkHelpers[index]; 
					// An unknown handler leaves the list and connection point untouched.
					if ((_ILocalAppDlgEvents_SinkHelper.m_OnInitDialogDelegate != null) && ((_ILocalAppDlgEvents_SinkHelper.m_OnInitDialogDelegate.Equals(value)) == true)) 
					{ 
						m_aEventSinkHelpers.RemoveAt(index); 
						m_ConnectionPoint.Unadvise(_ILocalAppDlgEvents_SinkHelper.m_dwCookie); 
						if (cnt == 1) 
						{ 
							System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint); 
							m_ConnectionPoint = null; 
							m_aEventSinkHelpers = null; 
						} 
						break; 
					} 
				} 
			} 
			finally 
			{ 
				if (lockTaken) 
					System.Threading.Monitor.Exit(this); 
			} 
		}  }
		public _ILocalAppDlgEvents_EventProvider(object container) 
		{ 
			m_ConnectionPointContainer = (IConnectionPointContainer)container; 
		} 
		public void Dispose()
		{
			bool lockTaken = false; 
			try 
			{ 
				System.Threading.Monitor.Enter(this, ref lockTaken); 
				// Skipped when nothing is connected, so repeated Dispose calls are harmless.
				if (m_ConnectionPoint != null) 
				{ 
					int cnt = m_aEventSinkHelpers.Count; 
					for (int index = 0; index < cnt; index++) 
					{ 
						_ILocalAppDlgEvents_SinkHelper _ILocalAppDlgEvents_SinkHelper = (_ILocalAppDlgEvents_SinkHelper)m_aEventSinkHelpers[index]; 
						m_ConnectionPoint.Unadvise(_ILocalAppDlgEvents_SinkHelper.m_dwCookie); 
					} 
					System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint); 
					// A later add re-runs Init.
					m_ConnectionPoint = null; 
					m_aEventSinkHelpers = null; 
				} 
			} 
			finally 
			{ 
				if (lockTaken) 
					System.Threading.Monitor.Exit(this); 
			} 
			GC.SuppressFinalize(this);
		} 
	} 

	/// <summary>
	/// Sink for the command events, with four callbacks instead of three; PreOnOK and PostOnOK each
	/// forward to their own delegate field.
	/// </summary>
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[ClassInterface(ClassInterfaceType.None)]
	public sealed class _ICommandEvents_SinkHelper : _ICommandEvents 
	{ 
		public _ICommandEvents_PreOnOKEventHandler m_PreOnOKDelegate; 
		public _ICommandEvents_PostOnOKEventHandler m_PostOnOKDelegate; 
		public _ICommandEvents_OnCancelEventHandler m_OnCancelDelegate; 
		public _ICommandEvents_OnInitDialogEventHandler m_OnInitDialogDelegate; 
		/// <summary>
		/// Cookie from Advise, used to unadvise this sink.
		/// </summary>
		public int m_dwCookie; 
		/// <summary>
		/// Forwards CmdInfo to the PreOnOK delegate when one is set.
		/// </summary>
		public void PreOnOK(object CmdInfo) 
		{ 
			if (m_PreOnOKDelegate != null) 
				m_PreOnOKDelegate.Invoke(CmdInfo); 
		} 
		/// <summary>
		/// Forwards PreResults unchanged; nothing in this class links its value to the PreOnOK
		/// call.
		/// </summary>
		public void PostOnOK(object PreResults) 
		{ 
			if (m_PostOnOKDelegate != null) 
				m_PostOnOKDelegate.Invoke(PreResults); 
		} 
		public void OnCancel(object CmdInfo) 
		{ 
			if (m_OnCancelDelegate != null) 
				m_OnCancelDelegate.Invoke(CmdInfo); 
		} 
		public void OnInitDialog(object CmdInfo) 
		{ 
			if (m_OnInitDialogDelegate != null) 
				m_OnInitDialogDelegate.Invoke(CmdInfo); 
		} 
		/// <summary>
		/// The cookie and all four delegates start empty; whoever creates the helper sets the
		/// cookie and the delegate it needs.
		/// </summary>
		internal _ICommandEvents_SinkHelper() 
		{ 
			m_dwCookie = 0; 
			m_PreOnOKDelegate = null; 
			m_PostOnOKDelegate = null; 
			m_OnCancelDelegate = null; 
			m_OnInitDialogDelegate = null; 
		} 
	} 
} // namespace LanbeTor
