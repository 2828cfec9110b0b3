/*
 * Declares the dispatch event interface of a dialog with three events, each passing one IDispatch
 * argument, plus a delegate type per event, an event interface that ties them to a provider type,
 * and a sink class. An event source calls a sink method through IDispatch. That sink method calls
 * whichever delegate has been stored in its matching field. The cookie kept on the sink pairs it
 * with its Advise registration, so it can later be unadvised.
 */
namespace IMANNEWBULKSECURITYLib {
    using System;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Dispatch-only event interface of the bulk security dialog; its GUID is the IID the provider
    /// asks the connection point container for. DispIds follow the other WorkSite dialogs.
    /// </summary>
    [ComImport, Guid("EFD94D97-8E71-4050-B3C4-349D5D6D9B5A"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType((short)4096)]
    public interface _IManNewBulkSecurityDlgEvents {
        /// <summary>
        /// The source invokes events by these DispIds, not by method name, so changing a number
        /// makes the sink receive the wrong event or none at all.
        /// </summary>
        [DispId(1)]
        void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [DispId(2)]
        void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [DispId(3)]
        void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    }

    [ComVisible(false)]
    public delegate void _IManNewBulkSecurityDlgEvents_OnOKEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

    [ComVisible(false)]
    public delegate void _IManNewBulkSecurityDlgEvents_OnCancelEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

    [ComVisible(false)]
    public delegate void _IManNewBulkSecurityDlgEvents_OnInitDialogEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

    /// <summary>
    /// With ComEventInterface, the runtime creates the named provider type when a handler is added
    /// to one of these events on a COM object, instead of requiring a manual Advise.
    /// </summary>
    [ComVisible(false), ComEventInterface(typeof(_IManNewBulkSecurityDlgEvents), typeof(_IManNewBulkSecurityDlgEvents_EventProvider))]
    public interface _IManNewBulkSecurityDlgEvents_Event {
        event _IManNewBulkSecurityDlgEvents_OnOKEventHandler OnOK;
        event _IManNewBulkSecurityDlgEvents_OnCancelEventHandler OnCancel;
        event _IManNewBulkSecurityDlgEvents_OnInitDialogEventHandler OnInitDialog;
    }

    /// <summary>
    /// Sink advised on the connection point; forwards each event to the delegate set for it.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class _IManNewBulkSecurityDlgEvents_SinkHelper : _IManNewBulkSecurityDlgEvents {
        public _IManNewBulkSecurityDlgEvents_OnOKEventHandler m_OnOKDelegate;
        public _IManNewBulkSecurityDlgEvents_OnCancelEventHandler m_OnCancelDelegate;
        public _IManNewBulkSecurityDlgEvents_OnInitDialogEventHandler m_OnInitDialogDelegate;
        /// <summary>
        /// Holds the cookie that Advise returned for this sink; Unadvise needs the same value to
        /// detach it.
        /// </summary>
        public int m_dwCookie;

        internal _IManNewBulkSecurityDlgEvents_SinkHelper() {
        }

        public void OnOK(object pMyInterface) {
            // A sink can have only some of its delegates set, and the others stay null; the check
            // turns an event with no handler into a no-op instead of a NullReferenceException
            // raised back into the COM caller.
            if ((this.m_OnOKDelegate != null)) {
                this.m_OnOKDelegate(pMyInterface);
            }
        }

        public void OnCancel(object pMyInterface) {
            if ((this.m_OnCancelDelegate != null)) {
                this.m_OnCancelDelegate(pMyInterface);
            }
        }

        public void OnInitDialog(object pMyInterface) {
            if ((this.m_OnInitDialogDelegate != null)) {
                this.m_OnInitDialogDelegate(pMyInterface);
            }
        }
    }
}
