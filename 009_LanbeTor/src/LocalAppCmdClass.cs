/*
 * Imports a native command object as a creatable managed class; it holds no managed state, and
 * every member below is an InternalCall that the runtime routes to the COM object.
 */
namespace LanbeTor
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// The Guid is the class id the runtime passes to COM when code writes new LocalAppCmdClass().
    /// </summary>
    [Guid("BC0F70C8-03E0-11D3-AD29-00C04F6803D0"), TypeLibType((short) 2), ClassInterface(ClassInterfaceType.None), ComImport, ComSourceInterfaces(typeof(_ICommandEvents))]
    public class LocalAppCmdClass : ICommand, LocalAppCmd, ICommand2, ICommandCPSink
    {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x11)]
        public virtual extern void Execute();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(15)]
        public virtual extern void Initialize([In, MarshalAs(UnmanagedType.Interface)] ContextItems Context);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x10)]
        public virtual extern void Update();
        /// <summary>
        /// These sink methods have no dispatch ids, and each passes its argument to native code as
        /// an IDispatch pointer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void OnCancel([In, MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void OnInitDialog([In, MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void OnOK([In, MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    }
}
