/*
 * Exposes a native command object to managed code as a creatable class; the runtime forwards each
 * extern member to COM, and the class also implements the sink interface whose three methods
 * receive dialog notifications.
 */
namespace LanbeTor
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, TypeLibType((short) 2), ClassInterface(ClassInterfaceType.None), Guid("F3400760-35DA-11D5-9EF4-00C04F093CD7"), ComSourceInterfaces(typeof(_ICommandEvents))]
    public class ImportNewVersionCmdClass : ICommand, ImportNewVersionCmd, ICommand2, ICommandCPSink
    {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x11)]
        public virtual extern void Execute();
        /// <summary>
        /// Context is marshaled as a COM interface pointer, so the argument must be a ContextItems
        /// implementation that the runtime can hand to native code.
        /// </summary>
        [DispId(15), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Initialize([In, MarshalAs(UnmanagedType.Interface)] ContextItems Context);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x10)]
        public virtual extern void Update();
        /// <summary>
        /// OnCancel, OnInitDialog and OnOK take their argument as an IDispatch pointer and carry no
        /// dispatch id of their own.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void OnCancel([In, MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void OnInitDialog([In, MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void OnOK([In, MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    }
}
