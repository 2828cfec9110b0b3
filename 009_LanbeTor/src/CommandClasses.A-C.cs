/*
 * Declares the COM interop surface for the LanbeTor type library: an enum of accelerator flag
 * bits, ComImport coclass wrappers and a .NET-to-COM event provider. The flag values are powers of
 * two, so they combine with OR; for example nrShift | nrControl gives 4 + 8 = 12. The command
 * classes expose extern Initialize, Update and Execute at DispIds 15, 16 and 17, and the COM
 * runtime forwards these calls to the object identified by each GUID. The event provider connects
 * to the COM source lazily on the first event subscription, keeps one sink helper and cookie per
 * handler, and disconnects when its last handler is removed or when Dispose runs.
 */
namespace LanbeTor
{
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    ///Constants AccelFlags
    ///</summary>
    public enum AccelFlags
    {
        
        /// <summary>
        ///Constant nrVirtual = 1
        ///</summary>
        nrVirtual = 1,
        
        /// <summary>
        ///Constant nrNoInvert = 2
        ///</summary>
        nrNoInvert = 2,
        
        /// <summary>
        ///Constant nrShift = 4
        ///</summary>
        nrShift = 4,
        
        /// <summary>
        ///Constant nrControl = 8
        ///</summary>
        nrControl = 8,
        
        /// <summary>
        ///Constant nrAlter = 16
        ///</summary>
        nrAlter = 16,
    }
    
    /// <summary>
    ///CoClass AddEmailToContactsCmdClass
    ///</summary>
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(2)))]
    [System.Runtime.InteropServices.GuidAttribute("1D346DD3-54A5-11D7-BBE7-00C04F610D7A")]
    [System.Runtime.InteropServices.ComSourceInterfacesAttribute("LanbeTor._ICommandEvents\0\0")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(((short)(0)))]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public class AddEmailToContactsCmdClass : ICommand, AddEmailToContactsCmd, ICommand2, ICommandCPSink
    {
        
        /// <summary>
        ///Proc Initialize
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(15)]
        public virtual extern void Initialize([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] [System.Runtime.InteropServices.InAttribute()] ContextItems Context);
        
        /// <summary>
        ///Proc Update
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(16)]
        public virtual extern void Update();
        
        /// <summary>
        ///Proc Execute
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(17)]
        public virtual extern void Execute();
        
        /// <summary>
        ///Proc OnOK
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void OnOK([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);
        
        /// <summary>
        ///Proc OnCancel
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void OnCancel([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);
        
        /// <summary>
        ///Proc OnInitDialog
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void OnInitDialog([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);
    }
    
    /// <summary>
    ///CoClass AddToFolderCmdClass
    ///</summary>
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(2)))]
    [System.Runtime.InteropServices.GuidAttribute("930A18D5-575D-4F07-A70D-4951E694EE40")]
    [System.Runtime.InteropServices.ComSourceInterfacesAttribute("LanbeTor._ICommandEvents\0\0")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(((short)(0)))]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public class AddToFolderCmdClass : ICommand, AddToFolderCmd, ICommand2, ICommandCPSink
    {
        
        /// <summary>
        ///Proc Initialize
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(15)]
        public virtual extern void Initialize([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] [System.Runtime.InteropServices.InAttribute()] ContextItems Context);
        
        /// <summary>
        ///Proc Update
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(16)]
        public virtual extern void Update();
        
        /// <summary>
        ///Proc Execute
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(17)]
        public virtual extern void Execute();
        
        /// <summary>
        ///Proc OnOK
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void OnOK([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);
        
        /// <summary>
        ///Proc OnCancel
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void OnCancel([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);
        
        /// <summary>
        ///Proc OnInitDialog
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void OnInitDialog([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);
    }
    
    /// <summary>
    ///CoClass AppLookupCmdClass
    ///</summary>
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(2)))]
    [System.Runtime.InteropServices.GuidAttribute("AE1BD8E1-24E2-11D3-8163-00C04F81E113")]
    [System.Runtime.InteropServices.ComSourceInterfacesAttribute("LanbeTor._ICommandEvents\0\0")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(((short)(0)))]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public class AppLookupCmdClass : ICommand, AppLookupCmd, ICommand2, ICommandCPSink
    {
        
        /// <summary>
        ///Proc Initialize
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(15)]
        public virtual extern void Initialize([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] [System.Runtime.InteropServices.InAttribute()] ContextItems Context);
        
        /// <summary>
        ///Proc Update
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(16)]
        public virtual extern void Update();
        
        /// <summary>
        ///Proc Execute
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(17)]
        public virtual extern void Execute();
        
        /// <summary>
        ///Proc OnOK
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void OnOK([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);
        
        /// <summary>
        ///Proc OnCancel
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void OnCancel([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);
        
        /// <summary>
        ///Proc OnInitDialog
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void OnInitDialog([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);
    }
    
    /// <summary>
    ///CoClass AppModeCmdClass
    ///</summary>
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(2)))]
    [System.Runtime.InteropServices.GuidAttribute("EF76573D-EE0B-11D3-AAAF-00C04F6803D1")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(((short)(0)))]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public class AppModeCmdClass : ICommand, AppModeCmd, ICommand2
    {
        
        /// <summary>
        ///Proc Initialize
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(15)]
        public virtual extern void Initialize([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] [System.Runtime.InteropServices.InAttribute()] ContextItems Context);
        
        /// <summary>
        ///Proc Update
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(16)]
        public virtual extern void Update();
        
        /// <summary>
        ///Proc Execute
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(17)]
        public virtual extern void Execute();
    }
    
    /// <summary>
    ///CoClass AttachDocCmdClass
    ///</summary>
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(2)))]
    [System.Runtime.InteropServices.GuidAttribute("3BE31C58-7293-11D3-AA2B-00C04F6803D1")]
    [System.Runtime.InteropServices.ComSourceInterfacesAttribute("LanbeTor._ICommandEvents\0\0")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(((short)(0)))]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public class AttachDocCmdClass : ICommand, AttachDocCmd, ICommand2, ICommandCPSink
    {
        
        /// <summary>
        ///Proc Initialize
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(15)]
        public virtual extern void Initialize([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] [System.Runtime.InteropServices.InAttribute()] ContextItems Context);
        
        /// <summary>
        ///Proc Update
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(16)]
        public virtual extern void Update();
        
        /// <summary>
        ///Proc Execute
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(17)]
        public virtual extern void Execute();
        
        /// <summary>
        ///Proc OnOK
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void OnOK([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);
        
        /// <summary>
        ///Proc OnCancel
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void OnCancel([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);
        
        /// <summary>
        ///Proc OnInitDialog
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void OnInitDialog([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);
    }
    
    /// <summary>
    ///CoClass AuthorLookupCmdClass
    ///</summary>
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(2)))]
    [System.Runtime.InteropServices.GuidAttribute("C985EC2A-7A82-11D2-A6E4-0060083A942D")]
    [System.Runtime.InteropServices.ComSourceInterfacesAttribute("LanbeTor._ICommandEvents\0\0")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(((short)(0)))]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public class AuthorLookupCmdClass : ICommand, AuthorLookupCmd, ICommand2, ICommandCPSink
    {
        
        /// <summary>
        ///Proc Initialize
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(15)]
        public virtual extern void Initialize([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] [System.Runtime.InteropServices.InAttribute()] ContextItems Context);
        
        /// <summary>
        ///Proc Update
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(16)]
        public virtual extern void Update();
        
        /// <summary>
        ///Proc Execute
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(17)]
        public virtual extern void Execute();
        
        /// <summary>
        ///Proc OnOK
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void OnOK([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);
        
        /// <summary>
        ///Proc OnCancel
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void OnCancel([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);
        
        /// <summary>
        ///Proc OnInitDialog
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void OnInitDialog([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);
    }
    
    /// <summary>
    ///CoClass BrowseFoldersCmdClass
    ///</summary>
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(2)))]
    [System.Runtime.InteropServices.GuidAttribute("53C371BC-88ED-11D4-8105-00C04F610E2C")]
    [System.Runtime.InteropServices.ComSourceInterfacesAttribute("LanbeTor._ICommandEvents\0\0")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(((short)(0)))]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public class BrowseFoldersCmdClass : ICommand, BrowseFoldersCmd, ICommand2, ICommandCPSink
    {
        
        /// <summary>
        ///Proc Initialize
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(15)]
        public virtual extern void Initialize([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] [System.Runtime.InteropServices.InAttribute()] ContextItems Context);
        
        /// <summary>
        ///Proc Update
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(16)]
        public virtual extern void Update();
        
        /// <summary>
        ///Proc Execute
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(17)]
        public virtual extern void Execute();
        
        /// <summary>
        ///Proc OnOK
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void OnOK([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);
        
        /// <summary>
        ///Proc OnCancel
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void OnCancel([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);
        
        /// <summary>
        ///Proc OnInitDialog
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void OnInitDialog([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);
    }
    
    /// <summary>
    ///CoClass CancelableClass
    ///</summary>
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(2)))]
    [System.Runtime.InteropServices.GuidAttribute("99C7044C-CE1F-11D5-8185-00C04F610E2C")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(((short)(0)))]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public class CancelableClass : ICancelable, Cancelable
    {
        
        /// <summary>
        ///Proc Start
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        public virtual extern void Start();
        
        /// <summary>
        ///Proc End
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        public virtual extern void End([System.Runtime.InteropServices.InAttribute()] bool Succeeded);
    }
    
    /// <summary>
    ///CoClass CheckedoutInfoCmdClass
    ///</summary>
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(2)))]
    [System.Runtime.InteropServices.GuidAttribute("714A4B94-1849-11D3-AD2D-00C04F6803D0")]
    [System.Runtime.InteropServices.ComSourceInterfacesAttribute("LanbeTor._ICommandEvents\0\0")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(((short)(0)))]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public class CheckedoutInfoCmdClass : ICommand, CheckedoutInfoCmd, ICommand2, ICommandCPSink
    {
        
        /// <summary>
        ///Proc Initialize
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(15)]
        public virtual extern void Initialize([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] [System.Runtime.InteropServices.InAttribute()] ContextItems Context);
        
        /// <summary>
        ///Proc Update
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(16)]
        public virtual extern void Update();
        
        /// <summary>
        ///Proc Execute
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(17)]
        public virtual extern void Execute();
        
        /// <summary>
        ///Proc OnOK
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void OnOK([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);
        
        /// <summary>
        ///Proc OnCancel
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void OnCancel([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);
        
        /// <summary>
        ///Proc OnInitDialog
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void OnInitDialog([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);
    }
    
    /// <summary>
    ///CoClass CheckedoutInfoDlgClass
    ///</summary>
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(2)))]
    [System.Runtime.InteropServices.GuidAttribute("714A4B93-1849-11D3-AD2D-00C04F6803D0")]
    [System.Runtime.InteropServices.ComSourceInterfacesAttribute("LanbeTor._ICheckedoutInfoDlgEvents\0\0")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(((short)(0)))]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public class CheckedoutInfoDlgClass : ICheckedoutInfoDlg, CheckedoutInfoDlg, _ICheckedoutInfoDlgEvents_Event, INRTHelp
    {
        
        /// <summary>
        ///Proc Show
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        public virtual extern void Show([System.Runtime.InteropServices.InAttribute()] int ParentWindow);
        /// <summary>
        /// This event has no body, so the runtime's COM interop supplies its add and remove.
        /// Handlers attached here receive calls from the _ICheckedoutInfoDlgEvents source interface
        /// that is named in the class's ComSourceInterfaces attribute.
        /// </summary>
        public virtual extern event _ICheckedoutInfoDlgEvents_OnOKEventHandler OnOK;
        /// <summary>
        /// Like OnOK above, this handler is wired through the _ICheckedoutInfoDlgEvents connection
        /// of the COM dialog rather than through a .NET delegate field.
        /// </summary>
        public virtual extern event _ICheckedoutInfoDlgEvents_OnCancelEventHandler OnCancel;
        /// <summary>
        /// This is the third event of the same source interface; it is also extern and is handled
        /// by COM interop in the same way.
        /// </summary>
        public virtual extern event _ICheckedoutInfoDlgEvents_OnInitDialogEventHandler OnInitDialog;
    }
    
    /// <summary>
    ///CoClass CheckinCmdClass
    ///</summary>
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(2)))]
    [System.Runtime.InteropServices.GuidAttribute("740C51C0-4837-11D2-A6DD-0060083A942D")]
    [System.Runtime.InteropServices.ComSourceInterfacesAttribute("LanbeTor._ICommandEvents\0\0")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(((short)(0)))]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public class CheckinCmdClass : ICommand, CheckinCmd, ICommand2, ICommandCPSink
    {
        
        /// <summary>
        ///Proc Initialize
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(15)]
        public virtual extern void Initialize([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] [System.Runtime.InteropServices.InAttribute()] ContextItems Context);
        
        /// <summary>
        ///Proc Update
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(16)]
        public virtual extern void Update();
        
        /// <summary>
        ///Proc Execute
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(17)]
        public virtual extern void Execute();
        
        /// <summary>
        ///Proc OnOK
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void OnOK([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);
        
        /// <summary>
        ///Proc OnCancel
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void OnCancel([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);
        
        /// <summary>
        ///Proc OnInitDialog
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void OnInitDialog([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pMyInterface);
    }
    
    /// <summary>
    ///CoClass CheckinDlgClass
    ///</summary>
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(2)))]
    [System.Runtime.InteropServices.GuidAttribute("740C51BE-4837-11D2-A6DD-0060083A942D")]
    [System.Runtime.InteropServices.ComSourceInterfacesAttribute("LanbeTor._ICheckinDlgEvents\0\0")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(((short)(0)))]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public class CheckinDlgClass : ICheckinDlg, CheckinDlg, _ICheckinDlgEvents_Event, INRTHelp, ICheckinDlgSaveAsFormat
    {
        
        /// <summary>
        ///Proc Show
        ///</summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        public virtual extern void Show([System.Runtime.InteropServices.InAttribute()] int ParentWindow);
        /// <summary>
        /// This handler is bound through the _ICheckinDlgEvents source named in
        /// ComSourceInterfaces, which differs from the checked-out-info dialog's source even though
        /// the event names match.
        /// </summary>
        public virtual extern event _ICheckinDlgEvents_OnOKEventHandler OnOK;
        /// <summary>
        /// The cancel handler rides on the same _ICheckinDlgEvents connection as OnOK, and interop
        /// supplies its add and remove.
        /// </summary>
        public virtual extern event _ICheckinDlgEvents_OnCancelEventHandler OnCancel;
        /// <summary>
        /// The init-dialog handler, like the two events above, has no managed body.
        /// </summary>
        public virtual extern event _ICheckinDlgEvents_OnInitDialogEventHandler OnInitDialog;
    }
    
    /// <summary>
    /// This class is used to sink events from the _INewVersionDlgEvents interface
    /// </summary>
    internal sealed partial class _INewVersionDlgEvents_EventProvider : _INewVersionDlgEvents_Event, System.IDisposable
    {
        
        // member variables
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// This list holds one sink helper for each subscribed handler, across all four events, in
        /// the order the handlers were added. It is null until the first add and is set back to
        /// null when the last handler is removed or when Dispose runs.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Init fills this field. Whether it is null decides two things: the add accessors call
        /// Init only when it is null, and Dispose does nothing when it is null. It is always nulled
        /// together with m_aEventSinkHelpers, so the two fields stay in step.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        
        /// <summary>
        /// Init asks the stored container for the connection point of one event interface and
        /// starts an empty sink list. It runs only from an add accessor, under the lock, and only
        /// when no connection point is held.
        /// </summary>
        private void Init()
        {
            // This starts as null and is filled by FindConnectionPoint's out parameter.
            System.Runtime.InteropServices.ComTypes.IConnectionPoint pCP = null;
            // The Guid(byte[]) constructor needs exactly 16 bytes. The resulting Guid selects
            // which of the container's connection points is requested.
            System.Guid tmp = new System.Guid(new byte[] {71, 136, 106, 30, 200, 84, 210, 17, 166, 226, 0, 96, 8, 58, 148, 45});
            // A failing HRESULT here surfaces as an exception before m_ConnectionPoint is
            // assigned. The field therefore stays null, and the next add tries Init again.
            m_ConnectionPointContainer.FindConnectionPoint(ref tmp, out pCP);
            // The field is set only after a successful lookup, so it is never left pointing at a
            // half-finished connection.
            this.m_ConnectionPoint = pCP;
            // A fresh list is created on every Init. Init runs only after the previous connection
            // was released, so helpers from an earlier connection never carry over into a new one.
            m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
        
        /// <summary>
        /// _INewVersionDlgEvents_OnOKEventHandler delegate
        /// </summary>
        public event _INewVersionDlgEvents_OnOKEventHandler OnOK
        {
            // Each subscription creates and advises its own helper. Adding the same handler twice
            // therefore makes two connections, two cookies and two list entries, and it must be
            // removed twice.
            add
            {
                // The lock serializes add, remove and Dispose on this provider, so Init, Advise
                // and the list changes of two threads cannot interleave.
                lock(this)
                {
                    _INewVersionDlgEvents_SinkHelper oSink;
                    // This runs on the first subscription to any of the four events, or on the
                    // first one after a full teardown.
                    if ((m_ConnectionPoint == null))
                    {
                        // Init is what creates m_aEventSinkHelpers, so the Add call at the end of
                        // this accessor depends on this step having run.
                        Init();
                    }
                    // Only m_OnOKDelegate is set on this helper. The remove accessor depends on
                    // that to tell which event a helper serves.
                    oSink = new _INewVersionDlgEvents_SinkHelper();
                    int cookie;
                    // Advise registers the sink with the COM source and returns a cookie that
                    // identifies this single connection. If Advise throws, the helper never
                    // reaches the list.
                    m_ConnectionPoint.Advise(((object)(oSink)), out cookie);
                    // The cookie is kept on the helper so that remove and Dispose can Unadvise
                    // exactly this connection and no other.
                    oSink.m_dwCookie = cookie;
                    // The handler is stored so that remove can later find this helper by delegate
                    // equality.
                    oSink.m_OnOKDelegate = value;
                    // Appending keeps the list in subscription order. Remove scans from the front,
                    // so it drops the earliest matching subscription first.
                    m_aEventSinkHelpers.Add(oSink);
                }
            }
            // Remove drops the first helper whose OnOK handler equals value. When the handler was
            // never added, or the list is null after a teardown, nothing happens and nothing is
            // thrown.
            remove
            {
                lock(this)
                {
                    // A null list means there is no live connection, because nothing has
                    // subscribed or everything has been removed.
                    if ((m_aEventSinkHelpers != null))
                    {
                        int count;
                        // The count is read once before the loop. This works because the loop
                        // breaks immediately after its single RemoveAt.
                        count = m_aEventSinkHelpers.Count;
                        for (int index = 0; (index < count); index = (index + 1))
                        {
                            _INewVersionDlgEvents_SinkHelper sinkHelper;
                            // The cast holds because only the add accessors put items in this
                            // list, and they put in only this helper type.
                            sinkHelper = ((_INewVersionDlgEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            // Helpers that hold no OnOK handler are skipped, and the check also
                            // keeps Equals from being called on null.
                            if ((sinkHelper.m_OnOKDelegate != null))
                            {
                                // Delegate.Equals compares the target and the method. A delegate
                                // created afresh from the same method on the same object still
                                // matches, so handler += obj.M followed by handler -= obj.M finds
                                // this helper.
                                if (sinkHelper.m_OnOKDelegate.Equals(value))
                                {
                                    // The helper is taken out of the list before Unadvise. If
                                    // Unadvise throws, the helper is already gone from the list.
                                    m_aEventSinkHelpers.RemoveAt(index);
                                    // Only this helper's connection ends, identified by its
                                    // cookie; the other subscribers stay advised.
                                    m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                    // count is the length before RemoveAt, so 1 means the list is
                                    // now empty. For example, with two handlers count is 2 and the
                                    // connection stays open; removing the last one finds count 1
                                    // and releases it.
                                    if ((count
                                                == 1))
                                    {
                                        // This releases the runtime-callable-wrapper reference to
                                        // the connection point once no sinks are left on it.
                                        System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                        // Nulling this field makes the next add go through Init
                                        // again and look up a fresh connection point.
                                        m_ConnectionPoint = null;
                                        // The list is dropped together with the connection point,
                                        // which keeps the rule that both fields are null or both
                                        // are set.
                                        m_aEventSinkHelpers = null;
                                    }
                                    // The loop stops after the first match, so only one
                                    // subscription goes per remove. This also matters because the
                                    // list has shrunk, and reading at the old count would index
                                    // past its end.
                                    break;
                                }
                            }
                        }
                    }
                }
            }
        }
        
        /// <summary>
        /// _INewVersionDlgEvents_OnCancelEventHandler delegate
        /// </summary>
        public event _INewVersionDlgEvents_OnCancelEventHandler OnCancel
        {
            // This works like OnOK's add: it creates a new helper, advises it and records the
            // cookie. Here the handler goes into m_OnCancelDelegate.
            add
            {
                // This is the same lock as the other accessors, so subscribing to cancel cannot
                // race with removing an OK handler.
                lock(this)
                {
                    _INewVersionDlgEvents_SinkHelper oSink;
                    // All four events share one connection point, so the first subscription to any
                    // of them triggers Init.
                    if ((m_ConnectionPoint == null))
                    {
                        Init();
                    }
                    oSink = new _INewVersionDlgEvents_SinkHelper();
                    int cookie;
                    // Every cancel handler gets its own COM connection and cookie, as OK handlers
                    // do.
                    m_ConnectionPoint.Advise(((object)(oSink)), out cookie);
                    oSink.m_dwCookie = cookie;
                    // Setting only the cancel field is what lets the cancel remove accessor
                    // recognise this helper later.
                    oSink.m_OnCancelDelegate = value;
                    // The helper joins the shared list alongside helpers made for the other
                    // events.
                    m_aEventSinkHelpers.Add(oSink);
                }
            }
            // This matches on m_OnCancelDelegate and otherwise follows the OnOK remove, including
            // the full teardown when the list empties.
            remove
            {
                lock(this)
                {
                    // A null list means there is nothing to unsubscribe from.
                    if ((m_aEventSinkHelpers != null))
                    {
                        int count;
                        // As in the OnOK remove, this count is the length before any removal.
                        count = m_aEventSinkHelpers.Count;
                        for (int index = 0; (index < count); index = (index + 1))
                        {
                            _INewVersionDlgEvents_SinkHelper sinkHelper;
                            sinkHelper = ((_INewVersionDlgEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            // Helpers without a cancel handler, such as the ones the OK or change
                            // accessors created, are passed over.
                            if ((sinkHelper.m_OnCancelDelegate != null))
                            {
                                // Equality here is delegate equality on the target and the method,
                                // not reference identity.
                                if (sinkHelper.m_OnCancelDelegate.Equals(value))
                                {
                                    // The helper is removed before Unadvise, so a throwing
                                    // Unadvise still leaves the list without it.
                                    m_aEventSinkHelpers.RemoveAt(index);
                                    // Only this cancel subscription's connection is closed.
                                    m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                    // A count of 1 before removal means this was the last helper
                                    // of any event, so the shared connection goes too.
                                    if ((count
                                                == 1))
                                    {
                                        // The connection point is released only when no event at
                                        // all has a subscriber left.
                                        System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                        // The next add will re-run Init.
                                        m_ConnectionPoint = null;
                                        // The list is cleared together with the connection point.
                                        m_aEventSinkHelpers = null;
                                    }
                                    // At most one cancel subscription is removed per call.
                                    break;
                                }
                            }
                        }
                    }
                }
            }
        }
        
        /// <summary>
        /// _INewVersionDlgEvents_OnInitDialogEventHandler delegate
        /// </summary>
        public event _INewVersionDlgEvents_OnInitDialogEventHandler OnInitDialog
        {
            // Same pattern as the other adds, storing the handler in m_OnInitDialogDelegate.
            add
            {
                lock(this)
                {
                    _INewVersionDlgEvents_SinkHelper oSink;
                    // A lazy Init keeps the provider from connecting until something actually
                    // subscribes.
                    if ((m_ConnectionPoint == null))
                    {
                        Init();
                    }
                    oSink = new _INewVersionDlgEvents_SinkHelper();
                    int cookie;
                    // The cookie returned here is the only handle later code has for ending this
                    // subscription.
                    m_ConnectionPoint.Advise(((object)(oSink)), out cookie);
                    oSink.m_dwCookie = cookie;
                    // This is the init-dialog slot of the helper; the other event fields are not
                    // assigned here.
                    oSink.m_OnInitDialogDelegate = value;
                    // The helper stays reachable from the list until it is removed or the provider
                    // is disposed.
                    m_aEventSinkHelpers.Add(oSink);
                }
            }
            // This removes one init-dialog subscription, the earliest that matches value.
            remove
            {
                lock(this)
                {
                    // With no list there was no subscription to undo.
                    if ((m_aEventSinkHelpers != null))
                    {
                        int count;
                        // The count is captured up front, which is valid because of the break
                        // after the removal.
                        count = m_aEventSinkHelpers.Count;
                        for (int index = 0; (index < count); index = (index + 1))
                        {
                            _INewVersionDlgEvents_SinkHelper sinkHelper;
                            sinkHelper = ((_INewVersionDlgEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            // Only helpers carrying an init-dialog handler are candidates.
                            if ((sinkHelper.m_OnInitDialogDelegate != null))
                            {
                                // A match means the same target and method as the handler that was
                                // passed in.
                                if (sinkHelper.m_OnInitDialogDelegate.Equals(value))
                                {
                                    // Removing the entry first keeps the list consistent with
                                    // which connections are still advised.
                                    m_aEventSinkHelpers.RemoveAt(index);
                                    // The matching connection ends by its own cookie.
                                    m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                    // The last helper gone means the connection point can be
                                    // released.
                                    if ((count
                                                == 1))
                                    {
                                        // This drops the interop reference so the COM object is no
                                        // longer held by this provider.
                                        System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                        // A null connection point marks that no connection exists.
                                        m_ConnectionPoint = null;
                                        // The list goes back to null, the same as before any add.
                                        m_aEventSinkHelpers = null;
                                    }
                                    // The loop exits after one removal.
                                    break;
                                }
                            }
                        }
                    }
                }
            }
        }
        
        /// <summary>
        /// _INewVersionDlgEvents_OnChangeEventHandler delegate
        /// </summary>
        public event _INewVersionDlgEvents_OnChangeEventHandler OnChange
        {
            // This is the fourth event on the same connection, stored in m_OnChangeDelegate.
            // Unlike the first three, it has no counterpart among the coclass events in this file.
            add
            {
                lock(this)
                {
                    _INewVersionDlgEvents_SinkHelper oSink;
                    // Init runs here only when no other event has already created the connection.
                    if ((m_ConnectionPoint == null))
                    {
                        Init();
                    }
                    oSink = new _INewVersionDlgEvents_SinkHelper();
                    int cookie;
                    // Each change handler is advised separately and gets its own cookie.
                    m_ConnectionPoint.Advise(((object)(oSink)), out cookie);
                    oSink.m_dwCookie = cookie;
                    // This field is the key that the change remove accessor matches on.
                    oSink.m_OnChangeDelegate = value;
                    // The list mixes helpers for all four events; each helper carries just one
                    // handler.
                    m_aEventSinkHelpers.Add(oSink);
                }
            }
            // This removes the first change subscription whose handler equals value and tears
            // everything down when it was the last helper of any event.
            remove
            {
                lock(this)
                {
                    // When the list is null, no connection exists and the call does nothing.
                    if ((m_aEventSinkHelpers != null))
                    {
                        int count;
                        // This is the length before removal, used both for the loop bound and for
                        // the last-helper test.
                        count = m_aEventSinkHelpers.Count;
                        for (int index = 0; (index < count); index = (index + 1))
                        {
                            _INewVersionDlgEvents_SinkHelper sinkHelper;
                            sinkHelper = ((_INewVersionDlgEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            // This skips helpers for the OK, cancel and init-dialog events.
                            if ((sinkHelper.m_OnChangeDelegate != null))
                            {
                                // This uses the same target-and-method equality as the other
                                // removes.
                                if (sinkHelper.m_OnChangeDelegate.Equals(value))
                                {
                                    // The entry leaves the list before its connection is closed.
                                    m_aEventSinkHelpers.RemoveAt(index);
                                    // This ends the COM connection that was recorded for this
                                    // change handler.
                                    m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                    // A count of 1 means the list just became empty.
                                    if ((count
                                                == 1))
                                    {
                                        // The shared connection point is released only here or in
                                        // Dispose.
                                        System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                        // Clearing the field makes a later add reconnect through
                                        // Init.
                                        m_ConnectionPoint = null;
                                        // Both fields return to null together.
                                        m_aEventSinkHelpers = null;
                                    }
                                    // Exactly one subscription is removed, which also avoids
                                    // reading the shortened list at its old length.
                                    break;
                                }
                            }
                        }
                    }
                }
            }
        }
        
        /// <summary>
        /// The constructor only stores the container and does not connect. The cast queries the
        /// object for IConnectionPointContainer, so an object without it fails here with
        /// InvalidCastException rather than at the first subscription.
        /// </summary>
        public _INewVersionDlgEvents_EventProvider(object container)
        {
            // Init later calls FindConnectionPoint on this container; it is never released or
            // replaced by this class.
            this.m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(container));
        }
        
        /// <summary>
        /// Dispose the helper instance
        /// </summary>
        public void Dispose()
        {
            // Dispose takes the same lock as the accessors, so it cannot run in the middle of an
            // add or a remove.
            lock(this)
            {
                // When no subscription is live there are no connections to undo, and only the
                // finalizer suppression below runs.
                if ((m_ConnectionPoint != null))
                {
                    int count;
                    // The list is non-null whenever the connection point is, because Init sets
                    // both and every teardown nulls both.
                    count = m_aEventSinkHelpers.Count;
                    // Every remaining helper is unadvised, whichever event it was added for.
                    for (int index = 0; (index < count); index = (index + 1))
                    {
                        _INewVersionDlgEvents_SinkHelper sinkHelper;
                        // Items are read in place rather than removed, because the whole list is
                        // dropped after the loop.
                        sinkHelper = ((_INewVersionDlgEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                        // Each cookie closes its own connection, so no sink stays registered with
                        // the COM source.
                        m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                    }
                    // The connection point reference is released after all of its sinks are
                    // unadvised.
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                    // The container is kept, so an add after Dispose would run Init and connect
                    // again.
                    m_ConnectionPoint = null;
                    // This drops the helpers, leaving the provider in the same state it had before
                    // its first subscription.
                    m_aEventSinkHelpers = null;
                }
            }
            // Keeps the finalizer from running later for an instance Dispose has already
            // torn down.
            System.GC.SuppressFinalize(this);
        }
    }
}
