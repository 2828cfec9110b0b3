/*
 * Declares .NET classes that stand for COM classes, so managed code can create those objects with
 * new and call them directly. Each class is marked ComImport, so constructing one activates the
 * COM object registered under its Guid. The runtime then forwards every method call, and every
 * event add or remove, to that object. Most of the classes are commands exposing Initialize,
 * Execute and Update, and all but DeleteCmdClass also take the dialog callbacks OnInitDialog, OnOK
 * and OnCancel as methods. The dialog classes expose Show plus lookup or attribute calls and
 * report user actions through events. None of the classes declares fields, so all state lives in
 * the COM objects.
 */
namespace LanbeTor
{
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// The Guid is the CLSID that new activates, so changing it binds the class to a different COM
    /// object. ClassInterfaceType.None means callers reach the object only through the listed
    /// interfaces. ComSourceInterfaces names the outgoing event interface in a string whose entries
    /// are separated and ended by null characters. FCanCreate marks the type as creatable.
    /// </summary>
    [ComImport, Guid("C985EC46-7A82-11D2-A6E4-0060083A942D"), ComSourceInterfaces("LanbeTor._ICommandEvents\0\0"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class Custom9LookupCmdClass : Custom9LookupCmd, ICommand, ICommand2, ICommandCPSink
    {
        /// <summary>
        /// InternalCall with MethodCodeType.Runtime means there is no managed body: the runtime
        /// routes the call to the COM object. The DispId must match the one the COM type uses, or
        /// late-bound IDispatch callers reach the wrong member. The ContextItems argument is passed
        /// as an interface pointer.
        /// </summary>
        [DispId(15), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Initialize([In, MarshalAs(UnmanagedType.Interface)] ContextItems Context);
        /// <summary>
        /// OnCancel, OnInitDialog and OnOK come from the ICommandCPSink interface. Each receives
        /// its argument as an IDispatch pointer, so the COM side can reach that object only through
        /// late-bound calls.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        /// <summary>
        /// Execute and Update carry their own DispIds, distinct from Initialize's. Renumbering any
        /// of them breaks callers that invoke by dispatch identifier.
        /// </summary>
        [DispId(0x11), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Execute();
        [DispId(0x10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Update();
    }

    /// <summary>
    /// Same shape as Custom9LookupCmdClass: the three command methods plus the three dialog sink
    /// methods, bound to a different CLSID.
    /// </summary>
    [ComImport, ClassInterface(ClassInterfaceType.None), Guid("6131106F-B9EE-11D6-ABF9-00C04F6803D1"), ComSourceInterfaces("LanbeTor._ICommandEvents\0\0"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class DefaultEmailProfileCmdClass : DefaultEmailProfileCmd, ICommand, ICommand2, ICommandCPSink
    {
        /// <summary>
        /// Forwarded to the COM object like every member here. Which entries of the ContextItems
        /// collection matter is decided by that object, not by this declaration.
        /// </summary>
        [DispId(15), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Initialize([In, MarshalAs(UnmanagedType.Interface)] ContextItems Context);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [DispId(0x11), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Execute();
        [DispId(0x10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Update();
    }

    /// <summary>
    /// Another command with the common ICommand, ICommand2 and ICommandCPSink surface. Only the
    /// Guid distinguishes which COM command is activated.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate), ComSourceInterfaces("LanbeTor._ICommandEvents\0\0"), ClassInterface(ClassInterfaceType.None), Guid("7DBAB453-F905-11D2-A6F6-0060083A942D")]
    public class DefaultProfileCmdClass : DefaultProfileCmd, ICommand, ICommand2, ICommandCPSink
    {
        /// <summary>
        /// Initialize, Execute and Update keep the same DispIds here as in the other command
        /// classes, so one late-bound caller can drive any of these commands uniformly.
        /// </summary>
        [DispId(15), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Initialize([In, MarshalAs(UnmanagedType.Interface)] ContextItems Context);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [DispId(0x11), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Execute();
        [DispId(0x10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Update();
    }

    /// <summary>
    /// Unlike the other commands, this one implements _ICommandEvents_Event instead of
    /// ICommandCPSink. OnCancel and OnInitDialog therefore arrive as events raised by the object
    /// rather than as methods called on it. This class also has no OnOK; PreOnOK and PostOnOK
    /// events take its place.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None), ComSourceInterfaces("LanbeTor._ICommandEvents\0\0"), Guid("69C5CC66-4E76-11D2-A6E1-0060083A942D")]
    public class DeleteCmdClass : DeleteCmd, ICommand, ICommand2, _ICommandEvents_Event
    {
        /// <summary>
        /// Initialize, Execute and Update behave as in the other command classes and are forwarded
        /// with the same DispIds.
        /// </summary>
        [DispId(15), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Initialize([In, MarshalAs(UnmanagedType.Interface)] ContextItems Context);
        [DispId(0x11), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Execute();
        [DispId(0x10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Update();
        /// <summary>
        /// Adding a handler subscribes a sink on the object's connection point for _ICommandEvents,
        /// and removing it unsubscribes. Handlers run whenever the COM object fires the event.
        /// Remove each handler you add so the subscription does not outlive its use.
        /// </summary>
        public virtual extern event _ICommandEvents_PreOnOKEventHandler PreOnOK;
        public virtual extern event _ICommandEvents_PostOnOKEventHandler PostOnOK;
        /// <summary>
        /// These two event names match the sink method names on the other command classes. Code
        /// that handles both kinds must subscribe here but call methods there.
        /// </summary>
        public virtual extern event _ICommandEvents_OnCancelEventHandler OnCancel;
        public virtual extern event _ICommandEvents_OnInitDialogEventHandler OnInitDialog;
    }

    /// <summary>
    /// Standard command wrapper: Initialize, the three sink methods, Execute and Update, all
    /// forwarded to the COM object for this CLSID.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("A55B3FE3-11E9-11D6-BBA5-00C04F610D7A"), ClassInterface(ClassInterfaceType.None), ComSourceInterfaces("LanbeTor._ICommandEvents\0\0")]
    public class DocListCmdClass : DocListCmd, ICommand, ICommand2, ICommandCPSink
    {
        [DispId(15), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Initialize([In, MarshalAs(UnmanagedType.Interface)] ContextItems Context);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [DispId(0x11), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Execute();
        [DispId(0x10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Update();
    }

    /// <summary>
    /// Command wrapper with the usual ICommand, ICommand2 and ICommandCPSink members. Its COM
    /// counterpart is the dialog class declared next, which has its own CLSID.
    /// </summary>
    [ComImport, ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("1E6A8840-54C8-11D2-A6E2-0060083A942D"), ComSourceInterfaces("LanbeTor._ICommandEvents\0\0")]
    public class EditProfileCmdClass : EditProfileCmd, ICommand, ICommand2, ICommandCPSink
    {
        [DispId(15), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Initialize([In, MarshalAs(UnmanagedType.Interface)] ContextItems Context);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [DispId(0x11), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Execute();
        [DispId(0x10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Update();
    }

    /// <summary>
    /// Dialog wrapper whose events come from _IEditProfileDlgEvents rather than the command event
    /// interface. It also implements IEditProfileExtra and INRTHelp, whose members are reached
    /// through those interfaces.
    /// </summary>
    [ComImport, ComSourceInterfaces("LanbeTor._IEditProfileDlgEvents\0\0"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("1E6A883E-54C8-11D2-A6E2-0060083A942D")]
    public class EditProfileDlgClass : EditProfileDlg, IEditProfileDlg, IEditProfileExtra, INRTHelp, _IEditProfileDlgEvents_Event
    {
        /// <summary>
        /// The result is marshaled from a VARIANT into an object, so callers must check its runtime
        /// type before casting. An empty VARIANT comes back as null.
        /// </summary>
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object GetAttributeByID([In] IManage.AttributeID AttributeNumber);
        /// <summary>
        /// The BSTR result is converted to a .NET string, and a null BSTR becomes a null string.
        /// This gives a text form of the attribute, alongside GetAttributeByID's VARIANT form.
        /// </summary>
        [DispId(11), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetAttributeTextByID([In] IManage.AttributeID field);
        /// <summary>
        /// The parent window is passed as a 32-bit int, not an IntPtr. DispId 1 matches Show on the
        /// other dialog classes.
        /// </summary>
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Show([In] int ParentWindow);
        /// <summary>
        /// newVal is marshaled as a VARIANT whose type follows the .NET value passed. For example,
        /// an int becomes VT_I4 and a string becomes VT_BSTR. The COM object receives that VARIANT
        /// along with the attribute id and the flag.
        /// </summary>
        [DispId(8), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void SetAttributeValueByID([In] IManage.AttributeID field, [In, MarshalAs(UnmanagedType.Struct)] object newVal, [In] bool flag);
        /// <summary>
        /// Subscribing connects a sink to the dialog's connection point. OnChange is raised in
        /// addition to the OnOK, OnCancel and OnInitDialog lifecycle events.
        /// </summary>
        public virtual extern event _IEditProfileDlgEvents_OnOKEventHandler OnOK;
        public virtual extern event _IEditProfileDlgEvents_OnCancelEventHandler OnCancel;
        public virtual extern event _IEditProfileDlgEvents_OnInitDialogEventHandler OnInitDialog;
        public virtual extern event _IEditProfileDlgEvents_OnChangeEventHandler OnChange;
    }

    /// <summary>
    /// Command wrapper with the common command and sink members, forwarded to the COM object under
    /// this CLSID.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None), ComSourceInterfaces("LanbeTor._ICommandEvents\0\0"), Guid("0AC2DF63-23F8-11D3-AD2F-00C04F6803D0")]
    public class EditSearchParamCmdClass : EditSearchParamCmd, ICommand, ICommand2, ICommandCPSink
    {
        [DispId(15), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Initialize([In, MarshalAs(UnmanagedType.Interface)] ContextItems Context);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [DispId(0x11), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Execute();
        [DispId(0x10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Update();
    }

    /// <summary>
    /// Export command wrapper. Its dialog counterpart is ExportDlgClass, a separate COM class.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate), ComSourceInterfaces("LanbeTor._ICommandEvents\0\0"), ClassInterface(ClassInterfaceType.None), Guid("FAB05276-EC51-11D2-AD20-00C04F6803D0")]
    public class ExportCmdClass : ExportCmd, ICommand, ICommand2, ICommandCPSink
    {
        /// <summary>
        /// Same Initialize contract and DispId as the other command classes.
        /// </summary>
        [DispId(15), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Initialize([In, MarshalAs(UnmanagedType.Interface)] ContextItems Context);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [DispId(0x11), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Execute();
        [DispId(0x10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Update();
    }

    /// <summary>
    /// Raises its events through the general _IDialogEvents interface rather than an interface
    /// specific to this dialog. The only method declared on the class itself is Show.
    /// </summary>
    [ComImport, ComSourceInterfaces("LanbeTor._IDialogEvents\0\0"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("FAB05275-EC51-11D2-AD20-00C04F6803D0")]
    public class ExportDlgClass : ExportDlg, IExportDlg, INRTHelp, _IDialogEvents_Event
    {
        /// <summary>
        /// Show uses DispId 1 here as well, matching the other dialog classes.
        /// </summary>
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Show([In] int ParentWindow);
        /// <summary>
        /// Each add or remove subscribes or unsubscribes a sink on the _IDialogEvents connection
        /// point.
        /// </summary>
        public virtual extern event _IDialogEvents_OnOKEventHandler OnOK;
        public virtual extern event _IDialogEvents_OnCancelEventHandler OnCancel;
        public virtual extern event _IDialogEvents_OnInitDialogEventHandler OnInitDialog;
        public virtual extern event _IDialogEvents_OnChangeEventHandler OnChange;
    }

    /// <summary>
    /// Command wrapper with the shared six-member command surface, bound to its own CLSID.
    /// </summary>
    [ComImport, ComSourceInterfaces("LanbeTor._ICommandEvents\0\0"), ClassInterface(ClassInterfaceType.None), Guid("F11825AE-CAA5-11D3-80E5-00C04F610E2C"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class ExternalGroupLookupCmdClass : ExternalGroupLookupCmd, ICommand, ICommand2, ICommandCPSink
    {
        [DispId(15), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Initialize([In, MarshalAs(UnmanagedType.Interface)] ContextItems Context);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [DispId(0x11), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Execute();
        [DispId(0x10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Update();
    }

    /// <summary>
    /// Same command surface again. It differs from ExternalGroupLookupCmdClass only in the COM
    /// class it activates.
    /// </summary>
    [ComImport, ClassInterface(ClassInterfaceType.None), ComSourceInterfaces("LanbeTor._ICommandEvents\0\0"), Guid("65EC5E4C-870F-11D3-80D3-00C04F610E2C"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class ExternalUserLookupCmdClass : ExternalUserLookupCmd, ICommand, ICommand2, ICommandCPSink
    {
        /// <summary>
        /// The ContextItems argument is passed as an interface pointer, as in every Initialize
        /// here.
        /// </summary>
        [DispId(15), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Initialize([In, MarshalAs(UnmanagedType.Interface)] ContextItems Context);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [DispId(0x11), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Execute();
        [DispId(0x10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Update();
    }

    /// <summary>
    /// No ComSourceInterfaces attribute is present, so this class raises no events. It exposes only
    /// attribute get and set through IFakeCallingObj and IFakeCallingObjHwnd.
    /// </summary>
    [ComImport, Guid("6C206135-1A17-482D-B3B7-996B89F2EA55"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class FakeCallingObjClass : FakeCallingObj, IFakeCallingObj, IFakeCallingObjHwnd
    {
        /// <summary>
        /// This takes IManage.imProfileAttributeID, a different enum type from the
        /// IManage.AttributeID that EditProfileDlgClass takes. Values of one type need a cast
        /// before they can be passed to the other. The result is a VARIANT marshaled to object, and
        /// an empty VARIANT yields null.
        /// </summary>
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object GetAttributeByID([In] IManage.imProfileAttributeID id);
        /// <summary>
        /// newVal becomes a VARIANT typed by the .NET value passed. For example, a bool argument
        /// here becomes a VARIANT_BOOL inside it.
        /// </summary>
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void SetAttributeValueByID([In] IManage.imProfileAttributeID id, [In, MarshalAs(UnmanagedType.Struct)] object newVal, [In] bool flag);
    }

    /// <summary>
    /// Members take the implicit values 0 and 1 in declaration order. Reordering or inserting
    /// members changes the numbers any consumer receives.
    /// </summary>
    public enum FindDirection
    {
        nrFindForward,
        nrFindBackward
    }

    /// <summary>
    /// Command wrapper with the shared command and sink members. Its dialog counterpart is
    /// FindListDlgClass.
    /// </summary>
    [ComImport, ComSourceInterfaces("LanbeTor._ICommandEvents\0\0"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None), Guid("1CB4BA3C-53EE-11D2-A6E2-0060083A942D")]
    public class FindListCmdClass : FindListCmd, ICommand, ICommand2, ICommandCPSink
    {
        /// <summary>
        /// Initialize is forwarded with DispId 15, as in the other command classes.
        /// </summary>
        [DispId(15), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Initialize([In, MarshalAs(UnmanagedType.Interface)] ContextItems Context);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [DispId(0x11), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Execute();
        [DispId(0x10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Update();
    }

    /// <summary>
    /// Dialog wrapper with events from _IFindListDlgEvents. Unlike the other dialogs, it has no
    /// OnChange event.
    /// </summary>
    [ComImport, ComSourceInterfaces("LanbeTor._IFindListDlgEvents\0\0"), ClassInterface(ClassInterfaceType.None), Guid("1CB4BA3A-53EE-11D2-A6E2-0060083A942D"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class FindListDlgClass : FindListDlg, IFindListDlg, INRTHelp, _IFindListDlgEvents_Event
    {
        /// <summary>
        /// The string is passed as a BSTR along with an int index. How the COM object treats an
        /// index that is out of range is not decided here.
        /// </summary>
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void AddSearchString([MarshalAs(UnmanagedType.BStr)] string bstrSearchString, int index);
        /// <summary>
        /// Only the index is passed, and the list itself lives in the COM object. The index follows
        /// whatever numbering that object used when AddSearchString stored the entries.
        /// </summary>
        [DispId(7), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void DeleteSearchString(int index);
        /// <summary>
        /// The window is passed as a 32-bit int, like the ParentWindow argument of Show.
        /// </summary>
        [DispId(9), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void FindNext(int hWnd);
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Show([In] int ParentWindow);
        /// <summary>
        /// Only the OnOK, OnCancel and OnInitDialog events are declared. Each add or remove manages
        /// a sink on the dialog's connection point.
        /// </summary>
        public virtual extern event _IFindListDlgEvents_OnOKEventHandler OnOK;
        public virtual extern event _IFindListDlgEvents_OnCancelEventHandler OnCancel;
        public virtual extern event _IFindListDlgEvents_OnInitDialogEventHandler OnInitDialog;
    }
}
