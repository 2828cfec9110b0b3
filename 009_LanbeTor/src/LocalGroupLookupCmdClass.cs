/*
 * Gives managed code a creatable handle on a native command object; Execute, Initialize and Update
 * come from the command interfaces, the last three methods come from the sink interface, and the
 * COM object runs all of them.
 */
namespace LanbeTor
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [Guid("F11825B1-CAA5-11D3-80E5-00C04F610E2C"), TypeLibType((short) 2), ClassInterface(ClassInterfaceType.None), ComImport, ComSourceInterfaces(typeof(_ICommandEvents))]
    public class LocalGroupLookupCmdClass : ICommand, LocalGroupLookupCmd, ICommand2, ICommandCPSink
    {
        /// <summary>
        /// Execute uses dispatch id 17 (0x11), so late-bound callers can invoke it by that number.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x11)]
        public virtual extern void Execute();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(15)]
        public virtual extern void Initialize([In, MarshalAs(UnmanagedType.Interface)] ContextItems Context);
        [DispId(0x10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Update();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void OnCancel([In, MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void OnInitDialog([In, MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        /// <summary>
        /// OnOK, like the two sink methods before it, marshals its argument as IDispatch and
        /// returns nothing.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void OnOK([In, MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    }
}
