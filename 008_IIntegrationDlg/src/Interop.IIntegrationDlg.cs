/*
 * Four sealed helper classes each receive one dialog's events and pass them on to delegates. Each
 * class implements one event interface and keeps one delegate field per event, plus an integer
 * cookie. Its OnOK, OnCancel and OnInitDialog methods hand their single object argument to the
 * matching delegate. A handler is attached by assigning a delegate to a public field, and an event
 * whose field is null is dropped without error.
 */
using System.Runtime.InteropServices;

namespace IIntegrationDlg
{
    // Types
    [ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class _ISendOptionsDlgEvents_SinkHelper : _ISendOptionsDlgEvents
    {
        // Fields
        public _ISendOptionsDlgEvents_OnOKEventHandler m_OnOKDelegate;
        /// <summary>
        /// Assigning a field replaces its handler; to reach several handlers, combine them into one
        /// multicast delegate before assigning.
        /// </summary>
        public _ISendOptionsDlgEvents_OnCancelEventHandler m_OnCancelDelegate;
        public _ISendOptionsDlgEvents_OnInitDialogEventHandler m_OnInitDialogDelegate;
        /// <summary>
        /// Set to zero by the constructor, and not read or changed by any method of this class.
        /// </summary>
        public int m_dwCookie;

        // Methods
        internal _ISendOptionsDlgEvents_SinkHelper()
        {
            // The constructor is internal, so only code in this assembly can create a sink; every
            // handler starts unset, so each event is ignored until a field is assigned.
            m_dwCookie = 0;
            m_OnOKDelegate = null;
            m_OnCancelDelegate = null;
            m_OnInitDialogDelegate = null;
        }

        public void OnOK(object arg)
        {
            // Without this test an unset handler would throw NullReferenceException; an exception
            // thrown by the handler itself goes back to whoever called OnOK.
            if (m_OnOKDelegate != null)
            {
                // A multicast delegate calls its targets in the order they were combined, each
                // with the same arg.
                m_OnOKDelegate(arg);
            }
        }

        public void OnCancel(object arg)
        {
            if (m_OnCancelDelegate != null)
            {
                m_OnCancelDelegate(arg);
            }
        }

        public void OnInitDialog(object arg)
        {
            // Same null guard: an init-dialog event with no handler returns at once.
            if (m_OnInitDialogDelegate != null)
            {
                m_OnInitDialogDelegate(arg);
            }
        }
    }

    /// <summary>
    /// With ClassInterfaceType.None, COM sees only the implemented event interface and no generated
    /// class interface; FHidden hides the type from type library browsers.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden), ClassInterface(ClassInterfaceType.None)]
    public sealed class _IBrowseFoldersDlgEvents_SinkHelper : _IBrowseFoldersDlgEvents
    {
        // Fields
        public _IBrowseFoldersDlgEvents_OnOKEventHandler m_OnOKDelegate;
        public _IBrowseFoldersDlgEvents_OnCancelEventHandler m_OnCancelDelegate;
        public _IBrowseFoldersDlgEvents_OnInitDialogEventHandler m_OnInitDialogDelegate;
        /// <summary>
        /// As in the first sink, the cookie starts at zero and this class never touches it again.
        /// </summary>
        public int m_dwCookie;

        // Methods
        internal _IBrowseFoldersDlgEvents_SinkHelper()
        {
            m_dwCookie = 0;
            m_OnOKDelegate = null;
            m_OnCancelDelegate = null;
            m_OnInitDialogDelegate = null;
        }

        public void OnOK(object arg)
        {
            if (m_OnOKDelegate != null)
            {
                m_OnOKDelegate(arg);
            }
        }

        public void OnCancel(object arg)
        {
            // With no cancel handler assigned, the call returns with no effect.
            if (m_OnCancelDelegate != null)
            {
                m_OnCancelDelegate(arg);
            }
        }

        public void OnInitDialog(object arg)
        {
            if (m_OnInitDialogDelegate != null)
            {
                m_OnInitDialogDelegate(arg);
            }
        }
    }

    /// <summary>
    /// Same layout as the sinks above; only the interface and delegate types differ, so a change to
    /// the forwarding rule has to be repeated in each class.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden), ClassInterface(ClassInterfaceType.None)]
    public sealed class _IPortableDocOpenDlgEvents_SinkHelper : _IPortableDocOpenDlgEvents
    {
        // Fields
        public _IPortableDocOpenDlgEvents_OnOKEventHandler m_OnOKDelegate;
        public _IPortableDocOpenDlgEvents_OnCancelEventHandler m_OnCancelDelegate;
        public _IPortableDocOpenDlgEvents_OnInitDialogEventHandler m_OnInitDialogDelegate;
        public int m_dwCookie;

        // Methods
        internal _IPortableDocOpenDlgEvents_SinkHelper()
        {
            m_dwCookie = 0;
            m_OnOKDelegate = null;
            m_OnCancelDelegate = null;
            m_OnInitDialogDelegate = null;
        }

        public void OnOK(object arg)
        {
            if (m_OnOKDelegate != null)
            {
                m_OnOKDelegate(arg);
            }
        }

        public void OnCancel(object arg)
        {
            if (m_OnCancelDelegate != null)
            {
                m_OnCancelDelegate(arg);
            }
        }

        public void OnInitDialog(object arg)
        {
            // The argument is passed through unchanged, and nothing is returned to the caller.
            if (m_OnInitDialogDelegate != null)
            {
                m_OnInitDialogDelegate(arg);
            }
        }
    }

    /// <summary>
    /// The last sink follows the same pattern: three guarded forwarders and a cookie left at zero.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden), ClassInterface(ClassInterfaceType.None)]
    public sealed class _IDocOpenDlgEvents_SinkHelper : _IDocOpenDlgEvents
    {
        // Fields
        public _IDocOpenDlgEvents_OnOKEventHandler m_OnOKDelegate;
        public _IDocOpenDlgEvents_OnCancelEventHandler m_OnCancelDelegate;
        public _IDocOpenDlgEvents_OnInitDialogEventHandler m_OnInitDialogDelegate;
        public int m_dwCookie;

        // Methods
        internal _IDocOpenDlgEvents_SinkHelper()
        {
            m_dwCookie = 0;
            m_OnOKDelegate = null;
            m_OnCancelDelegate = null;
            m_OnInitDialogDelegate = null;
        }

        public void OnOK(object arg)
        {
            if (m_OnOKDelegate != null)
            {
                m_OnOKDelegate(arg);
            }
        }

        public void OnCancel(object arg)
        {
            // Null still means the event is ignored, not reported.
            if (m_OnCancelDelegate != null)
            {
                m_OnCancelDelegate(arg);
            }
        }

        public void OnInitDialog(object arg)
        {
            if (m_OnInitDialogDelegate != null)
            {
                m_OnInitDialogDelegate(arg);
            }
        }
    }
}
