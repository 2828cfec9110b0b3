/*
 * Imports a native dialog object that Show displays under a parent window handle given as an int;
 * callers subscribe to three events to learn how it closes.
 */
namespace LanbeTor
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [Guid("BC0F70C7-03E0-11D3-AD29-00C04F6803D0"), ComImport, TypeLibType((short) 2), ComSourceInterfaces(typeof(_ILocalAppDlgEvents)), ClassInterface(ClassInterfaceType.None)]
    public class LocalAppDlgClass : ILocalAppDlg, LocalAppDlg, _ILocalAppDlgEvents_Event, INRTHelp
    {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1)]
        public virtual extern void Show([In] int ParentWindow);
        /// <summary>
        /// Adding a handler to these extern events hooks it to _ILocalAppDlgEvents, the source
        /// interface named on the class.
        /// </summary>
        public virtual extern event _ILocalAppDlgEvents_OnOKEventHandler OnOK;
        public virtual extern event _ILocalAppDlgEvents_OnCancelEventHandler OnCancel;
        public virtual extern event _ILocalAppDlgEvents_OnInitDialogEventHandler OnInitDialog;
    }
}
