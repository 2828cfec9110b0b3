/*
 * Wraps a native COM command object for managed callers; every member is extern, so the runtime
 * forwards each call to the object created from the class id below.
 */
namespace LanbeTor
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// ClassInterface None means no class interface is generated, so callers reach the object only
    /// through the listed interfaces; TypeLibType 2 marks it creatable.
    /// </summary>
    [Guid("8348B4F1-0485-11D6-BB9D-00C04F610D7A"), ClassInterface(ClassInterfaceType.None), ComImport, ComSourceInterfaces(typeof(_ICommandEvents)), TypeLibType((short) 2)]
    public class ImportLinksCmdClass : ICommand, ImportLinksCmd, ICommand2, ICommandCPSink
    {
        /// <summary>
        /// Dispatch id 0x11 is 17; Update uses 16 and Initialize uses 15, and late-bound callers
        /// pass these ids to IDispatch.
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
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void OnOK([In, MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    }
}
