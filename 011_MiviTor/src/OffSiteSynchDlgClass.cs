/*
 * Declares a COM-imported dialog class. Show takes the parent window handle as an int, and four
 * extern events relay OK, Cancel, initialization and change notifications from the _IDialogEvents
 * source interface.
 */
namespace MiviTor {
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    
    
    [ComImportAttribute()]
    [GuidAttribute("E79BEE10-5FFF-47EC-9B73-FE269C822735")]
    [ClassInterfaceAttribute(ClassInterfaceType.None)]
    [ComSourceInterfacesAttribute("LanbeTor._IDialogEvents\0\0")]
    [TypeLibTypeAttribute(((short)(2)))]
    public class OffSiteSynchDlgClass : IOffSiteSynchDlg, OffSiteSynchDlg, LanbeTor._IDialogEvents_Event {
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        public virtual extern void Show(int hwndParent);
        /// <summary>
        /// Adding a handler to one of these events subscribes it through the COM event source.
        /// Until a handler is added, none is called.
        /// </summary>
        public virtual extern event LanbeTor._IDialogEvents_OnOKEventHandler OnOK;
        public virtual extern event LanbeTor._IDialogEvents_OnCancelEventHandler OnCancel;
        public virtual extern event LanbeTor._IDialogEvents_OnInitDialogEventHandler OnInitDialog;
        public virtual extern event LanbeTor._IDialogEvents_OnChangeEventHandler OnChange;
    }
}
