/*
 * Imports a native command object into managed code; no code of its own runs in .NET, since the
 * runtime forwards each extern member to the COM object made from the class id on the class.
 */
namespace LanbeTor
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// ClassInterface None keeps a generated class interface off the object, and _ICommandEvents is
    /// named as its source interface, though no event members appear here.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), TypeLibType((short) 2), Guid("65EC5E4F-870F-11D3-80D3-00C04F610E2C"), ComSourceInterfaces(typeof(_ICommandEvents)), ComImport]
    public class LocalUserLookupCmdClass : ICommand, LocalUserLookupCmd, ICommand2, ICommandCPSink
    {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x11)]
        public virtual extern void Execute();
        /// <summary>
        /// Initialize has dispatch id 15, the lowest of the three command methods.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(15)]
        public virtual extern void Initialize([In, MarshalAs(UnmanagedType.Interface)] ContextItems Context);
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
