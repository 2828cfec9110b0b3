/*
 * Lets managed code create a native command object from the class id below and drive it through
 * ICommand, ICommand2 and the sink methods, with every call forwarded by the runtime.
 */
namespace LanbeTor
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// ComSourceInterfaces names _ICommandEvents as the outgoing interface, but this class declares
    /// no events itself; its dialog callbacks are the three sink methods at the end.
    /// </summary>
    [Guid("C985EC2E-7A82-11D2-A6E4-0060083A942D"), TypeLibType((short) 2), ClassInterface(ClassInterfaceType.None), ComImport, ComSourceInterfaces(typeof(_ICommandEvents))]
    public class LastUserLookupCmdClass : ICommand, LastUserLookupCmd, ICommand2, ICommandCPSink
    {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x11)]
        public virtual extern void Execute();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(15)]
        public virtual extern void Initialize([In, MarshalAs(UnmanagedType.Interface)] ContextItems Context);
        /// <summary>
        /// Dispatch id 0x10 is 16, one below Execute's 17.
        /// </summary>
        [DispId(0x10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Update();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void OnCancel([In, MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void OnInitDialog([In, MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void OnOK([In, MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    }
}
