/*
 * Declares the COM-side shape of the event sets raised by a series of dialogs and an open command,
 * so that managed code can receive those events. Each dispatch interface lists its events with
 * fixed dispatch IDs. Each is followed by one delegate per event with the same parameters and
 * marshaling, so a managed handler can stand in for the sink method. The enums at the end give
 * names to small integer codes for application mode, network status, synchronize choice and
 * save-as outcome. Nothing here holds state or runs logic; all behavior comes from the COM runtime
 * and the objects on the other side.
 */
namespace LanbeTor
{
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    using IManage;

    /// <summary>
    /// Event sink for a login dialog. InterfaceType 2 makes it a pure IDispatch interface, so the
    /// source calls each method through Invoke by its DispId, never through a vtable slot.
    /// TypeLibType 4096 is the dispatchable flag. The Guid is the interface ID a connection point
    /// is found by, so it must stay exactly as written or no events will be delivered.
    /// </summary>
    [TypeLibType(((short)(4096)))]
    [Guid("7583B929-3857-11D2-ACDF-00A0C970F49D")]
    [InterfaceType(((short)(2)))]
    [ComImport()]
    public interface _ILoginDlgEvents
    {
        /// <summary>
        /// DispIds are what the caller uses, so the method's place in the interface and the order
        /// of its attributes don't matter. Changing the number breaks the link to the event.
        /// InternalCall with ComImport means the runtime supplies the body, so none is written
        /// here.
        /// </summary>
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(2)]
        void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    }

    /// <summary>
    /// Delegates are hidden from COM export by ComVisible(false). They copy the event's IDispatch
    /// marshaling, so a handler gets the same object the sink method would, as a runtime wrapper it
    /// can cast to any interface the object supports.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ILoginDlgEvents_OnCancelEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

    [ComVisible(false)]
    public delegate void _ILoginDlgEvents_OnInitDialogEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

    [ComVisible(false)]
    public delegate void _ILoginDlgEvents_OnOKEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

    /// <summary>
    /// Sink for a new-profile dialog. Beyond the OK, cancel and init events, it adds a per-field
    /// change event and an event after init. Those two sit at IDs 4 and 5.
    /// </summary>
    [TypeLibType(((short)(4096)))]
    [Guid("1E6A8843-54C8-11D2-A6E2-0060083A942D")]
    [InterfaceType(((short)(2)))]
    [ComImport()]
    public interface _INewProfileDlgEvents
    {
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1)]
        void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

        /// <summary>
        /// Besides the dialog object, the source passes the AttributeID of the field that changed.
        /// A handler can use it to react to one field only.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        void OnChange([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface, IManage.AttributeID field);

        /// <summary>
        /// Its ID of 5 sets it apart from OnInitDialog at 3. Mixing the two up would move code to
        /// the other init event.
        /// </summary>
        [DispId(5)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void PostOnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    }

    /// <summary>
    /// Every delegate from here on follows the same pattern: the interface name, then the event
    /// name, with the sink method's exact parameter list.
    /// </summary>
    [ComVisible(false)]
    public delegate void _INewProfileDlgEvents_OnCancelEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

    [ComVisible(false)]
    public delegate void _INewProfileDlgEvents_OnChangeEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface, IManage.AttributeID field);

    [ComVisible(false)]
    public delegate void _INewProfileDlgEvents_OnInitDialogEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

    [ComVisible(false)]
    public delegate void _INewProfileDlgEvents_OnOKEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

    [ComVisible(false)]
    public delegate void _INewProfileDlgEvents_PostOnInitDialogEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

    /// <summary>
    /// Sink for a new-version dialog. Its four events match the profile sink's first four by both
    /// ID and signature, but it has no event after init. Its Guid is its own, so it can't be used
    /// in place of the profile sink.
    /// </summary>
    [TypeLibType(((short)(4096)))]
    [InterfaceType(((short)(2)))]
    [Guid("1E6A8847-54C8-11D2-A6E2-0060083A942D")]
    [ComImport()]
    public interface _INewVersionDlgEvents
    {
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1)]
        void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

        /// <summary>
        /// Same field-change event as in the profile sink, with the same field argument.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        void OnChange([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface, IManage.AttributeID field);
    }

    [ComVisible(false)]
    public delegate void _INewVersionDlgEvents_OnCancelEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

    [ComVisible(false)]
    public delegate void _INewVersionDlgEvents_OnChangeEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface, IManage.AttributeID field);

    [ComVisible(false)]
    public delegate void _INewVersionDlgEvents_OnInitDialogEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

    [ComVisible(false)]
    public delegate void _INewVersionDlgEvents_OnOKEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

    /// <summary>
    /// Sink for an open command, not a dialog. Its ID 1 is PreOnOK and its ID 2 is PostOnOK, so a
    /// sink written for the dialog layout at OnOK=1, OnCancel=2 would run the wrong code here.
    /// </summary>
    [TypeLibType(((short)(4096)))]
    [Guid("C3469D75-5EBD-11D5-8145-00C04F610E2C")]
    [InterfaceType(((short)(2)))]
    [ComImport()]
    public interface _IOpenCommandEvents
    {
        /// <summary>
        /// Sits at ID 1, where the dialog sinks put OnOK. The next entry, PostOnOK, sits at ID 2.
        /// </summary>
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void PreOnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(2)]
        void PostOnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

        /// <summary>
        /// Has its own ID 4, apart from OK and cancel. It takes the same IDispatch argument as the
        /// other events.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        void DocumentBeforeOpen([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    }

    /// <summary>
    /// The delegates here are listed by name, not in DispId order. That has no effect, since
    /// delegates are matched by name and signature, not by position.
    /// </summary>
    [ComVisible(false)]
    public delegate void _IOpenCommandEvents_DocumentBeforeOpenEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

    [ComVisible(false)]
    public delegate void _IOpenCommandEvents_OnCancelEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

    [ComVisible(false)]
    public delegate void _IOpenCommandEvents_PostOnOKEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

    [ComVisible(false)]
    public delegate void _IOpenCommandEvents_PreOnOKEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

    /// <summary>
    /// Sink for a password change dialog, with the basic three events at IDs 1 to 3.
    /// </summary>
    [Guid("3D534571-E6CC-11D2-A6EF-0060083A942D")]
    [InterfaceType(((short)(2)))]
    [TypeLibType(((short)(4096)))]
    [ComImport()]
    public interface _IPasswordChangeDlgEvents
    {
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(2)]
        void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    }

    [ComVisible(false)]
    public delegate void _IPasswordChangeDlgEvents_OnCancelEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

    [ComVisible(false)]
    public delegate void _IPasswordChangeDlgEvents_OnInitDialogEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

    [ComVisible(false)]
    public delegate void _IPasswordChangeDlgEvents_OnOKEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

    /// <summary>
    /// Sink for a server registration dialog. Only IDs 1 to 3 pass the dialog object. IDs 4 to 8
    /// pass a single string, and no dialog object.
    /// </summary>
    [TypeLibType(((short)(4096)))]
    [Guid("7F08DE0B-C53B-11D3-AA85-00C04F6803D1")]
    [InterfaceType(((short)(2)))]
    [ComImport()]
    public interface _IRegisterServerDlgEvents
    {
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1)]
        void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(2)]
        void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

        /// <summary>
        /// Declared as BStr, so the COM string arrives as a managed string. From here to ID 8 a
        /// handler can't reach the dialog through its argument.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        void OnAdd([MarshalAs(UnmanagedType.BStr)] string bstrName);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        void OnDelete([MarshalAs(UnmanagedType.BStr)] string bstrName);

        /// <summary>
        /// The parameter is named bstrServerName where its neighbors use bstrName. The name has no
        /// effect on dispatch, since only the ID and type are used.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(6)]
        void OnLogon([MarshalAs(UnmanagedType.BStr)] string bstrServerName);

        [DispId(7)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void OnLogoff([MarshalAs(UnmanagedType.BStr)] string bstrName);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(8)]
        void OnProperties([MarshalAs(UnmanagedType.BStr)] string bstrName);
    }

    /// <summary>
    /// Five of the eight delegates for this sink carry a BStr string, and three carry IDispatch.
    /// Each must match its event's parameter, or the handler can't be tied to that event.
    /// </summary>
    [ComVisible(false)]
    public delegate void _IRegisterServerDlgEvents_OnAddEventHandler([MarshalAs(UnmanagedType.BStr)] string bstrName);

    [ComVisible(false)]
    public delegate void _IRegisterServerDlgEvents_OnCancelEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

    [ComVisible(false)]
    public delegate void _IRegisterServerDlgEvents_OnDeleteEventHandler([MarshalAs(UnmanagedType.BStr)] string bstrName);

    [ComVisible(false)]
    public delegate void _IRegisterServerDlgEvents_OnInitDialogEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

    [ComVisible(false)]
    public delegate void _IRegisterServerDlgEvents_OnLogoffEventHandler([MarshalAs(UnmanagedType.BStr)] string bstrName);

    [ComVisible(false)]
    public delegate void _IRegisterServerDlgEvents_OnLogonEventHandler([MarshalAs(UnmanagedType.BStr)] string bstrServerName);

    [ComVisible(false)]
    public delegate void _IRegisterServerDlgEvents_OnOKEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

    [ComVisible(false)]
    public delegate void _IRegisterServerDlgEvents_OnPropertiesEventHandler([MarshalAs(UnmanagedType.BStr)] string bstrName);

    /// <summary>
    /// Sink for a search dialog, with the same four events and IDs as the new-version sink.
    /// </summary>
    [InterfaceType(((short)(2)))]
    [Guid("740C51BB-4837-11D2-A6DD-0060083A942D")]
    [TypeLibType(((short)(4096)))]
    [ComImport()]
    public interface _ISearchDlgEvents
    {
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(2)]
        void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

        /// <summary>
        /// Same field-change event as the other dialogs with fields. Here the AttributeID names the
        /// search field that changed.
        /// </summary>
        [DispId(4)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void OnChange([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface, IManage.AttributeID field);
    }

    [ComVisible(false)]
    public delegate void _ISearchDlgEvents_OnCancelEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

    [ComVisible(false)]
    public delegate void _ISearchDlgEvents_OnChangeEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface, IManage.AttributeID field);

    [ComVisible(false)]
    public delegate void _ISearchDlgEvents_OnInitDialogEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

    [ComVisible(false)]
    public delegate void _ISearchDlgEvents_OnOKEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

    /// <summary>
    /// Sink for a security template dialog, with the basic three events.
    /// </summary>
    [Guid("A81AC2D4-F286-11D2-AD21-00C04F6803D0")]
    [TypeLibType(((short)(4096)))]
    [InterfaceType(((short)(2)))]
    [ComImport()]
    public interface _ISecTemplateDlgEvents
    {
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(2)]
        void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    }

    [ComVisible(false)]
    public delegate void _ISecTemplateDlgEvents_OnCancelEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

    [ComVisible(false)]
    public delegate void _ISecTemplateDlgEvents_OnInitDialogEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

    [ComVisible(false)]
    public delegate void _ISecTemplateDlgEvents_OnOKEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

    /// <summary>
    /// Sink for a selection dialog, with the basic three events under its own interface ID.
    /// </summary>
    [TypeLibType(((short)(4096)))]
    [Guid("1CB4BA3F-53EE-11D2-A6E2-0060083A942D")]
    [InterfaceType(((short)(2)))]
    [ComImport()]
    public interface _ISelectionDlgEvents
    {
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1)]
        void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(2)]
        void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    }

    [ComVisible(false)]
    public delegate void _ISelectionDlgEvents_OnCancelEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

    [ComVisible(false)]
    public delegate void _ISelectionDlgEvents_OnInitDialogEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

    [ComVisible(false)]
    public delegate void _ISelectionDlgEvents_OnOKEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

    /// <summary>
    /// Sink for a synchronize dialog, with the basic three events.
    /// </summary>
    [Guid("C86A9756-0499-11D3-AD2A-00C04F6803D0")]
    [TypeLibType(((short)(4096)))]
    [InterfaceType(((short)(2)))]
    [ComImport()]
    public interface _ISynchronizeDlgEvents
    {
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    }

    [ComVisible(false)]
    public delegate void _ISynchronizeDlgEvents_OnCancelEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

    [ComVisible(false)]
    public delegate void _ISynchronizeDlgEvents_OnInitDialogEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

    [ComVisible(false)]
    public delegate void _ISynchronizeDlgEvents_OnOKEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

    /// <summary>
    /// Sink for a user and group security dialog, with the basic three events.
    /// </summary>
    [Guid("5AECD6FB-7FE5-11D2-A6E4-0060083A942D")]
    [InterfaceType(((short)(2)))]
    [TypeLibType(((short)(4096)))]
    [ComImport()]
    public interface _IUsrGrpSecurityDlgEvents
    {
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    }

    /// <summary>
    /// These are the last delegates. Every sink declared here has one delegate for each of its
    /// events.
    /// </summary>
    [ComVisible(false)]
    public delegate void _IUsrGrpSecurityDlgEvents_OnCancelEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

    [ComVisible(false)]
    public delegate void _IUsrGrpSecurityDlgEvents_OnInitDialogEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

    [ComVisible(false)]
    public delegate void _IUsrGrpSecurityDlgEvents_OnOKEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);

    /// <summary>
    /// Names four application mode codes. The numbers are written out, so code that stores or
    /// passes them as integers sees exactly 0 to 3.
    /// </summary>
    public enum enumAppMode
    {
        nrDontCare = 0,
        nrOnline = 1,
        nrOffline = 2,
        nrOffSite = 3,
    }

    /// <summary>
    /// Names operations on a mode window. Zero is a query, and 1 to 3 create or destroy the window.
    /// </summary>
    public enum enumAppModeExec
    {
        nrQueryAppMode = 0,
        nrCreateOnlineAppModeWindow = 1,
        nrCreateOfflineAppModeWindow = 2,
        nrDestroyAppModeWindow = 3,
    }

    /// <summary>
    /// Code 2 means the status is unknown, apart from 0 for not connected. Checking for nonzero
    /// alone would treat unknown as connected.
    /// </summary>
    public enum enumNWConnectionStatus
    {
        imNWNotConnected = 0,
        imNWConnected = 1,
        imNWUnknown = 2,
    }

    /// <summary>
    /// Names three synchronize choices, 0 to 2.
    /// </summary>
    public enum imSynchronizeOption
    {
        imQuickSynch = 0,
        imFullSynch = 1,
        imSynchItem = 2,
    }

    /// <summary>
    /// Names outcomes of a save-as choice. The values don't run in sequence: cancel is negative and
    /// the local choice jumps to 9.
    /// </summary>
    public enum tagSaveAsDisposition
    {
        /// <summary>
        /// The only negative value. A test such as value &gt;= 0 splits cancel from every other
        /// outcome.
        /// </summary>
        imCancel = -1,
        imNewVersion = 0,
        imNewDocument = 1,
        imReplaceOriginal = 2,
        imReplaceDocumentOnly = 3,
        /// <summary>
        /// Set to 9, leaving 4 to 8 unnamed. A cast from any of those integers gives an enum value
        /// with no name, so a switch on this enum needs a default case.
        /// </summary>
        imLocal = 9,
    }
}
