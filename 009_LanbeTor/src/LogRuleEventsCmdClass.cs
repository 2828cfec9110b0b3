/*
 * Imports a native command object that reports its dialog notifications as managed events instead
 * of sink methods; callers add handlers for PreOnOK, PostOnOK, OnCancel and OnInitDialog and drive
 * the command through Execute, Initialize and Update.
 */
namespace LanbeTor
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [Guid("A2FDCBFF-3DB2-11D5-813B-00C04F610E2C"), TypeLibType((short) 2), ClassInterface(ClassInterfaceType.None), ComImport, ComSourceInterfaces(typeof(_ICommandEvents))]
    public class LogRuleEventsCmdClass : ICommand, LogRuleEventsCmd, _ICommandEvents_Event, ICommand2
    {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x11)]
        public virtual extern void Execute();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(15)]
        public virtual extern void Initialize([In, MarshalAs(UnmanagedType.Interface)] ContextItems Context);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x10)]
        public virtual extern void Update();
        /// <summary>
        /// These extern events come from _ICommandEvents_Event and are backed by the
        /// _ICommandEvents connection point named on the class, with a separate event for before
        /// and after OK.
        /// </summary>
        public virtual extern event _ICommandEvents_PreOnOKEventHandler PreOnOK;
        public virtual extern event _ICommandEvents_PostOnOKEventHandler PostOnOK;
        public virtual extern event _ICommandEvents_OnCancelEventHandler OnCancel;
        public virtual extern event _ICommandEvents_OnInitDialogEventHandler OnInitDialog;
    }
}
