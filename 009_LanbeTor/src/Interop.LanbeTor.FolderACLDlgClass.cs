/*
 * Wraps a COM dialog object. Show takes the parent window handle as an int, and three extern
 * events report OK, cancel and dialog start from the object.
 */
namespace LanbeTor {
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    [ComSourceInterfaces("LanbeTor._IFolderACLDlgEvents\0\0")]
    [ClassInterfaceAttribute(ClassInterfaceType.None)]
    [TypeLibTypeAttribute(((short)(2)))]
    [GuidAttribute("A91E7B5E-A4C1-11D2-A6E8-0060083A942D")]
    [ComImport()]
    public class FolderACLDlgClass : IFolderACLDlg, FolderACLDlg, _IFolderACLDlgEvents_Event, INRTHelp, IFolderACLObject {
        /// <summary>
        /// Show
        /// </summary>
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Show([In()] int ParentWindow);
        /// <summary>
        /// Adding or removing a handler is done by the runtime through _IFolderACLDlgEvents_Event,
        /// not by managed code in this class.
        /// </summary>
        public virtual extern event _IFolderACLDlgEvents_OnOKEventHandler OnOK;
        public virtual extern event _IFolderACLDlgEvents_OnCancelEventHandler OnCancel;
        public virtual extern event _IFolderACLDlgEvents_OnInitDialogEventHandler OnInitDialog;
    }
}
