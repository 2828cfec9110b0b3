/*
 * Declares managed views of COM coclasses, dispatch event interfaces and matching delegates, so
 * .NET code can create and drive command and dialog objects and receive their callbacks. The
 * coclasses carry ComImport and a Guid, so `new` on one of them asks COM to create the object by
 * that CLSID. Each extern member is forwarded by the runtime to the native object and is never run
 * as .NET code. Each delegate mirrors one method of a dispatch event interface, with the same
 * parameters, so a handler attached to an event can be called when the native object fires that
 * method.
 */
namespace LanbeTor
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// ClassInterface(0) is ClassInterfaceType.None, so no class interface is produced and callers
    /// reach the members only through the interfaces listed after the colon. TypeLibType 2 is the
    /// creatable flag. The ComSourceInterfaces string is a null-separated list closed by a double
    /// null, and here it names one source interface.
    /// </summary>
    [ClassInterface((short) 0), Guid("5AECD6FC-7FE5-11D2-A6E4-0060083A942D"), TypeLibType((short) 2), ComSourceInterfaces("LanbeTor._ICommandEvents\0\0"), ComImport]
    public class UsrGrpSecurityCmdClass : ICommand, UsrGrpSecurityCmd, ICommand2, ICommandCPSink
    {
        /// <summary>
        /// Execute, Update and Initialize carry DispIds 17, 16 and 15. The same three numbers
        /// appear on the other command classes below, so a late-bound caller invoking by DISPID
        /// reaches the matching method on any of them.
        /// </summary>
        [DispId(0x11), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Execute();
        /// <summary>
        /// Context crosses as a COM interface pointer and is marked In, so nothing is marshaled
        /// back into the caller's reference after the call.
        /// </summary>
        [DispId(15), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Initialize([MarshalAs(UnmanagedType.Interface), In] ContextItems Context);
        /// <summary>
        /// OnCancel, OnInitDialog and OnOK take the dialog object marshaled as an IDispatch
        /// pointer. They carry no DispId here, so this class fixes no dispatch number for them.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x10)]
        public virtual extern void Update();
    }

    /// <summary>
    /// Unlike the two command classes with sink methods, this class lists an _Event interface among
    /// its bases, which is how its three extern events are exposed. The runtime supplies their add
    /// and remove against the source interface named in ComSourceInterfaces.
    /// </summary>
    [TypeLibType((short) 2), Guid("5AECD6FA-7FE5-11D2-A6E4-0060083A942D"), ComSourceInterfaces("LanbeTor._IUsrGrpSecurityDlgEvents\0\0"), ClassInterface((short) 0), ComImport]
    public class UsrGrpSecurityDlgClass : IUsrGrpSecurityDlg, UsrGrpSecurityDlg, _IUsrGrpSecurityDlgEvents_Event, INRTHelp
    {
        /// <summary>
        /// ParentWindow is a plain 32-bit int passed in only. The caller supplies the owner window
        /// value in that form, and nothing comes back through it.
        /// </summary>
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Show([In] int ParentWindow);
        /// <summary>
        /// Subscribing to OnOK, OnCancel or OnInitDialog attaches the handler to the native
        /// object's event source. Each handler receives the sender as an IDispatch-marshaled
        /// object, which must be used late-bound or cast to a known interface.
        /// </summary>
        public virtual extern event _IUsrGrpSecurityDlgEvents_OnOKEventHandler OnOK;
        public virtual extern event _IUsrGrpSecurityDlgEvents_OnCancelEventHandler OnCancel;
        public virtual extern event _IUsrGrpSecurityDlgEvents_OnInitDialogEventHandler OnInitDialog;
    }

    /// <summary>
    /// Same shape as UsrGrpSecurityCmdClass but with its own CLSID: three dispatch-numbered methods
    /// and three sink methods, all forwarded to the native object.
    /// </summary>
    [ComSourceInterfaces("LanbeTor._ICommandEvents\0\0"), Guid("5AECD700-7FE5-11D2-A6E4-0060083A942D"), TypeLibType((short) 2), ClassInterface((short) 0), ComImport]
    public class VersionsCmdClass : ICommand, VersionsCmd, ICommand2, ICommandCPSink
    {
        /// <summary>
        /// Execute keeps DispId 17, in line with the other command classes.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x11)]
        public virtual extern void Execute();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(15)]
        public virtual extern void Initialize([MarshalAs(UnmanagedType.Interface), In] ContextItems Context);
        /// <summary>
        /// As on UsrGrpSecurityCmdClass, these three sink methods take the dialog object as
        /// IDispatch and carry no DispId.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        /// <summary>
        /// Update keeps DispId 16, the same as on the other command classes.
        /// </summary>
        [DispId(0x10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Update();
    }

    /// <summary>
    /// This command class lists _ICommandEvents_Event instead of ICommandCPSink. Its dialog
    /// callbacks therefore appear as events to subscribe to rather than methods to call, and OK is
    /// split into two events.
    /// </summary>
    [ClassInterface((short) 0), ComSourceInterfaces("LanbeTor._ICommandEvents\0\0"), TypeLibType((short) 2), Guid("7B41CDBA-4F1F-11D2-A6E1-0060083A942D"), ComImport]
    public class ViewCmdClass : ICommand, ViewCmd, _ICommandEvents_Event, ICommand2
    {
        [DispId(0x11), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Execute();
        /// <summary>
        /// Initialize keeps DispId 15 and the same In interface-pointer marshaling as the other
        /// command classes.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(15)]
        public virtual extern void Initialize([MarshalAs(UnmanagedType.Interface), In] ContextItems Context);
        [DispId(0x10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Update();
        /// <summary>
        /// PreOnOK and PostOnOK are separate events that map to DispIds 1 and 2 in _ICommandEvents.
        /// A handler attached to one is not called when the source fires the other.
        /// </summary>
        public virtual extern event _ICommandEvents_PreOnOKEventHandler PreOnOK;
        public virtual extern event _ICommandEvents_PostOnOKEventHandler PostOnOK;
        /// <summary>
        /// OnCancel and OnInitDialog here map to DispIds 3 and 4 of _ICommandEvents, not to the 2
        /// and 3 used by the dialog event interfaces.
        /// </summary>
        public virtual extern event _ICommandEvents_OnCancelEventHandler OnCancel;
        public virtual extern event _ICommandEvents_OnInitDialogEventHandler OnInitDialog;
    }

    /// <summary>
    /// ComVisible(false) keeps these delegates out of any type library exported from this assembly,
    /// so they serve only .NET handlers. Each signature matches a method of
    /// _ICheckedoutInfoDlgEvents below, which is what lets the runtime pair a fired dispatch call
    /// with a subscribed delegate.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICheckedoutInfoDlgEvents_OnCancelEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    [ComVisible(false)]
    public delegate void _ICheckedoutInfoDlgEvents_OnInitDialogEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    [ComVisible(false)]
    public delegate void _ICheckedoutInfoDlgEvents_OnOKEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    /// <summary>
    /// InterfaceType 2 is InterfaceIsIDispatch and TypeLibType 0x1000 is the dispatchable flag. The
    /// source calls these methods through IDispatch::Invoke with the DISPID, not through a vtable,
    /// so changing a DispId here would send that fired event to a different method or to none.
    /// </summary>
    [Guid("714A4B92-1849-11D3-AD2D-00C04F6803D0"), TypeLibType((short) 0x1000), ComImport, InterfaceType((short) 2)]
    public interface _ICheckedoutInfoDlgEvents
    {
        /// <summary>
        /// The dialog event interfaces number OnOK 1, OnCancel 2 and OnInitDialog 3.
        /// _ICommandEvents below uses a different order, so these numbers cannot be copied between
        /// the two families.
        /// </summary>
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(2)]
        void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    }

    /// <summary>
    /// Handler types for _ICheckinDlgEvents. Each parameter list must stay identical to the
    /// interface method it mirrors.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICheckinDlgEvents_OnCancelEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    [ComVisible(false)]
    public delegate void _ICheckinDlgEvents_OnInitDialogEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    [ComVisible(false)]
    public delegate void _ICheckinDlgEvents_OnOKEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    /// <summary>
    /// This dispatch-only event interface has the same three DISPIDs as _ICheckedoutInfoDlgEvents.
    /// Only its interface GUID tells the two apart.
    /// </summary>
    [InterfaceType((short) 2), TypeLibType((short) 0x1000), Guid("740C51BF-4837-11D2-A6DD-0060083A942D"), ComImport]
    public interface _ICheckinDlgEvents
    {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1)]
        void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(3)]
        void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    }

    /// <summary>
    /// Handler types for _ICheckoutDlgEvents, built on the same single IDispatch parameter as the
    /// other dialog delegates.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICheckoutDlgEvents_OnCancelEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    [ComVisible(false)]
    public delegate void _ICheckoutDlgEvents_OnInitDialogEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    [ComVisible(false)]
    public delegate void _ICheckoutDlgEvents_OnOKEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    /// <summary>
    /// Another dispatch-only dialog event interface. Its DISPIDs 1 to 3 follow the OnOK, OnCancel,
    /// OnInitDialog order.
    /// </summary>
    [ComImport, InterfaceType((short) 2), Guid("740C51B7-4837-11D2-A6DD-0060083A942D"), TypeLibType((short) 0x1000)]
    public interface _ICheckoutDlgEvents
    {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1)]
        void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(3)]
        void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    }

    /// <summary>
    /// _ICommandEvents has four delegates rather than three because OK is split into PreOnOK and
    /// PostOnOK. ViewCmdClass exposes events of exactly these four types.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICommandEvents_OnCancelEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    [ComVisible(false)]
    public delegate void _ICommandEvents_OnInitDialogEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    [ComVisible(false)]
    public delegate void _ICommandEvents_PostOnOKEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    [ComVisible(false)]
    public delegate void _ICommandEvents_PreOnOKEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    /// <summary>
    /// Command events number PreOnOK 1, PostOnOK 2, OnCancel 3 and OnInitDialog 4. A command source
    /// firing DISPID 3 reaches OnCancel here, while a dialog source firing 3 reaches OnInitDialog
    /// in its own interface.
    /// </summary>
    [ComImport, InterfaceType((short) 2), Guid("31679F04-3EBD-11D2-A6DD-0060083A942D"), TypeLibType((short) 0x1000)]
    public interface _ICommandEvents
    {
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void PreOnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(2)]
        void PostOnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(3)]
        void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    }

    /// <summary>
    /// The _IDialogEvents delegates add OnChange, the first handler type here with a second
    /// parameter. It receives an AttributeID value as field after the sender object.
    /// </summary>
    [ComVisible(false)]
    public delegate void _IDialogEvents_OnCancelEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    [ComVisible(false)]
    public delegate void _IDialogEvents_OnChangeEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface, IManage.AttributeID field);
    [ComVisible(false)]
    public delegate void _IDialogEvents_OnInitDialogEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    [ComVisible(false)]
    public delegate void _IDialogEvents_OnOKEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    /// <summary>
    /// Keeps the 1 to 3 dialog numbering and adds DISPID 4 for OnChange.
    /// </summary>
    [TypeLibType((short) 0x1000), InterfaceType((short) 2), Guid("FAB05274-EC51-11D2-AD20-00C04F6803D0"), ComImport]
    public interface _IDialogEvents
    {
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(2)]
        void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        /// <summary>
        /// OnChange is the only method in this interface with two arguments, so a source firing
        /// DISPID 4 must supply both, object first and then field. Field has no MarshalAs, so it
        /// crosses with the default marshaling for its type.
        /// </summary>
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnChange([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface, IManage.AttributeID field);
    }

    /// <summary>
    /// Same four handler shapes as _IDialogEvents, paired here with _IEditProfileDlgEvents.
    /// </summary>
    [ComVisible(false)]
    public delegate void _IEditProfileDlgEvents_OnCancelEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    [ComVisible(false)]
    public delegate void _IEditProfileDlgEvents_OnChangeEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface, IManage.AttributeID field);
    [ComVisible(false)]
    public delegate void _IEditProfileDlgEvents_OnInitDialogEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    [ComVisible(false)]
    public delegate void _IEditProfileDlgEvents_OnOKEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    /// <summary>
    /// Matches _IDialogEvents in method set and DISPIDs and differs only in its interface GUID. A
    /// sink registered for one is not reached by events raised through the other.
    /// </summary>
    [InterfaceType((short) 2), Guid("1E6A883F-54C8-11D2-A6E2-0060083A942D"), TypeLibType((short) 0x1000), ComImport]
    public interface _IEditProfileDlgEvents
    {
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(2)]
        void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(3)]
        void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        /// <summary>
        /// As in _IDialogEvents, OnChange at DISPID 4 is the only two-argument method, and field
        /// follows the sender.
        /// </summary>
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnChange([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface, IManage.AttributeID field);
    }

    /// <summary>
    /// Handler types for _IFindListDlgEvents, one per method of that interface.
    /// </summary>
    [ComVisible(false)]
    public delegate void _IFindListDlgEvents_OnCancelEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    [ComVisible(false)]
    public delegate void _IFindListDlgEvents_OnInitDialogEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    [ComVisible(false)]
    public delegate void _IFindListDlgEvents_OnOKEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    /// <summary>
    /// A three-method dispatch event interface that follows the dialog numbering.
    /// </summary>
    [TypeLibType((short) 0x1000), Guid("1CB4BA3B-53EE-11D2-A6E2-0060083A942D"), ComImport, InterfaceType((short) 2)]
    public interface _IFindListDlgEvents
    {
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    }

    /// <summary>
    /// Handler types for _IFolderACLDlgEvents, each mirroring one of its three methods.
    /// </summary>
    [ComVisible(false)]
    public delegate void _IFolderACLDlgEvents_OnCancelEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    [ComVisible(false)]
    public delegate void _IFolderACLDlgEvents_OnInitDialogEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    [ComVisible(false)]
    public delegate void _IFolderACLDlgEvents_OnOKEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    /// <summary>
    /// Dispatch-only like the others. The GUID is the IID on which a COM connection point for this
    /// source is matched.
    /// </summary>
    [TypeLibType((short) 0x1000), ComImport, InterfaceType((short) 2), Guid("A91E7B5F-A4C1-11D2-A6E8-0060083A942D")]
    public interface _IFolderACLDlgEvents
    {
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(2)]
        void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(3)]
        void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    }

    /// <summary>
    /// Handler types for _IHistoryDlgEvents.
    /// </summary>
    [ComVisible(false)]
    public delegate void _IHistoryDlgEvents_OnCancelEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    [ComVisible(false)]
    public delegate void _IHistoryDlgEvents_OnInitDialogEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    [ComVisible(false)]
    public delegate void _IHistoryDlgEvents_OnOKEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    /// <summary>
    /// Uses the same OnOK 1, OnCancel 2, OnInitDialog 3 layout as the other dialog event
    /// interfaces.
    /// </summary>
    [InterfaceType((short) 2), Guid("8B1D59E9-4F14-11D2-A6E1-0060083A942D"), TypeLibType((short) 0x1000), ComImport]
    public interface _IHistoryDlgEvents
    {
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(2)]
        void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    }

    /// <summary>
    /// Holds one method, PostOnInitDialog at DISPID 1, so a sink for this interface only has to
    /// answer that single number.
    /// </summary>
    [ComImport, Guid("4C313A44-2ECF-46B2-B502-E29BA79AFF19"), InterfaceType((short) 2), TypeLibType((short) 0x1000)]
    public interface _IImportCmdExtraEvents
    {
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void PostOnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    }

    /// <summary>
    /// Handler types for _ILocalAppDlgEvents.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ILocalAppDlgEvents_OnCancelEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    [ComVisible(false)]
    public delegate void _ILocalAppDlgEvents_OnInitDialogEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    [ComVisible(false)]
    public delegate void _ILocalAppDlgEvents_OnOKEventHandler([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    /// <summary>
    /// Uses the shared three-method dialog layout. As with the others, the MarshalAs IDispatch on
    /// each parameter means the handler gets a late-bound wrapper around the sender.
    /// </summary>
    [Guid("BC0F70C6-03E0-11D3-AD29-00C04F6803D0"), InterfaceType((short) 2), TypeLibType((short) 0x1000), ComImport]
    public interface _ILocalAppDlgEvents
    {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1)]
        void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    }
}
