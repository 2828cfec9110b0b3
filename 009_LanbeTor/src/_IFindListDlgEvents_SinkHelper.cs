/*
 * Receives callbacks through the _IFindListDlgEvents interface and passes each one to the one
 * delegate field kept for it. A callback whose delegate is null is skipped. The delegate fields
 * and m_dwCookie are public and set from outside. The constructor leaves them null and zero, so a
 * new sink ignores every callback.
 */
namespace LanbeTor
{
    using System;
    using System.Runtime.InteropServices;

    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class _IFindListDlgEvents_SinkHelper : _IFindListDlgEvents
    {
        public _IFindListDlgEvents_OnOKEventHandler m_OnOKDelegate;

        public _IFindListDlgEvents_OnCancelEventHandler m_OnCancelDelegate;

        public _IFindListDlgEvents_OnInitDialogEventHandler m_OnInitDialogDelegate;

        public int m_dwCookie;

        internal _IFindListDlgEvents_SinkHelper()
        {
            m_dwCookie = 0;
            m_OnOKDelegate = null;
            m_OnCancelDelegate = null;
            m_OnInitDialogDelegate = null;
        }

        public void OnOK(System.Object source)
        {
            // The null test turns a callback for an event nobody set a handler for into a no-op
            // instead of a NullReferenceException.
            if (null != m_OnOKDelegate)
            {
                m_OnOKDelegate(source);
            }
        }

        public void OnCancel(System.Object source)
        {
            if (null != m_OnCancelDelegate)
            {
                m_OnCancelDelegate(source);
            }
        }

        public void OnInitDialog(System.Object source)
        {
            if (null != m_OnInitDialogDelegate)
            {
                m_OnInitDialogDelegate(source);
            }
        }
    }
}
