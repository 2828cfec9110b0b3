/*
 * Imports a native command object that offers only the three command methods; it has no sink
 * methods and names no source interface, so it exposes no events to managed code.
 */
namespace LanbeTor
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [TypeLibType((short) 2), Guid("87106975-DB20-11D3-AA9E-00C04F6803D1"), ClassInterface(ClassInterfaceType.None), ComImport]
    public class LogoffCmdClass : ICommand, LogoffCmd, ICommand2
    {
        /// <summary>
        /// Execute keeps dispatch id 17 (0x11), the same id it has on the other command classes.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x11)]
        public virtual extern void Execute();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(15)]
        public virtual extern void Initialize([In, MarshalAs(UnmanagedType.Interface)] ContextItems Context);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x10)]
        public virtual extern void Update();
    }
}
