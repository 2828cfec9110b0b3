/*
 * Wraps a COM dialog object that the runtime creates from the class GUID. Show passes the parent
 * window handle as an int, and the OnOK, OnCancel and OnInitDialog events come from the object.
 */
namespace LanbeTor {
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    [ComSourceInterfaces("LanbeTor._IHistoryDlgEvents\0\0")]
    [ClassInterfaceAttribute(ClassInterfaceType.None)]
    [TypeLibTypeAttribute(((short)(2)))]
    [GuidAttribute("8B1D59E8-4F14-11D2-A6E1-0060083A942D")]
    [ComImport()]
    public class HistoryDlgClass : IHistoryDlg, HistoryDlg, _IHistoryDlgEvents_Event, INRTHelp {
        /// <summary>
        /// Show
        /// </summary>
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Show([In()] int ParentWindow);
        /// <summary>
        /// Subscribing goes through the runtime and the _IHistoryDlgEvents_Event interface, because
        /// the event has no managed accessors.
        /// </summary>
        public virtual extern event _IHistoryDlgEvents_OnOKEventHandler OnOK;
        public virtual extern event _IHistoryDlgEvents_OnCancelEventHandler OnCancel;
        public virtual extern event _IHistoryDlgEvents_OnInitDialogEventHandler OnInitDialog;
    }
}
