/*
 * Imports a native dialog object that is shown under a parent window handle and reports back
 * through three managed events.
 */
namespace LanbeTor
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [TypeLibType((short) 2), ComImport, Guid("43DF9FAC-2D73-11D2-ACDE-00A0C970F49D"), ClassInterface(ClassInterfaceType.None), ComSourceInterfaces(typeof(_ILoginDlgEvents))]
    public class LoginDlgClass : ILoginDlg, LoginDlg, _ILoginDlgEvents_Event, INRTHelp
    {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1)]
        public virtual extern void Show([In] int ParentWnd);
        /// <summary>
        /// Adding a handler to these extern events wires it to _ILoginDlgEvents, the source
        /// interface named on the class.
        /// </summary>
        public virtual extern event _ILoginDlgEvents_OnOKEventHandler OnOK;
        public virtual extern event _ILoginDlgEvents_OnCancelEventHandler OnCancel;
        public virtual extern event _ILoginDlgEvents_OnInitDialogEventHandler OnInitDialog;
    }
}
