/*
 * Implements the COM event interface for one advised subscription and hands each call's dialog
 * argument to its delegate. A call for an event whose delegate the provider left null is ignored.
 */
using System.Runtime.InteropServices;

namespace LanbeTor
{
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[ClassInterface(ClassInterfaceType.None)]
	public sealed class _IFolderACLDlgEvents_SinkHelper: _IFolderACLDlgEvents
	{
		public _IFolderACLDlgEvents_OnOKEventHandler m_OnOKDelegate;

		public _IFolderACLDlgEvents_OnCancelEventHandler m_OnCancelDelegate;

		public _IFolderACLDlgEvents_OnInitDialogEventHandler m_OnInitDialogDelegate;

		/// <summary>
		/// The Advise cookie, kept so the provider can call Unadvise for exactly this helper.
		/// </summary>
		public int m_dwCookie;

		public void OnOK(object dialog)
		{
			if ((m_OnOKDelegate != null))
			{
				m_OnOKDelegate.Invoke(dialog);
			}
		}

		public void OnCancel(object dialog)
		{
			if ((m_OnCancelDelegate != null))
			{
				m_OnCancelDelegate.Invoke(dialog);
			}
		}

		public void OnInitDialog(object dialog)
		{
			if ((m_OnInitDialogDelegate != null))
			{
				m_OnInitDialogDelegate.Invoke(dialog);
			}
		}

		internal _IFolderACLDlgEvents_SinkHelper()
		{
			m_dwCookie = 0;
			m_OnOKDelegate = null;
			m_OnCancelDelegate = null;
			m_OnInitDialogDelegate = null;
		}
	}
}
