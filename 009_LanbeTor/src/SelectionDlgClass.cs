/*
 * Wraps the COM selection dialog registered under the Guid, and constructing the class creates
 * that object. Show, at dispatch id 1, receives the parent window handle, and handlers added to
 * the three events are connected through the _ISelectionDlgEvents source.
 */
using System;
using System.Runtime.InteropServices;

namespace LanbeTor {

  [ComSourceInterfaces("LanbeTor._ISelectionDlgEvents\0\0")]
  [ClassInterface(ClassInterfaceType.None)]
  [Guid("1CB4BA3E-53EE-11D2-A6E2-0060083A942D")]
  [TypeLibType(TypeLibTypeFlags.FCanCreate)]
  [ComImport()]
  public class SelectionDlgClass : ISelectionDlg, SelectionDlg, _ISelectionDlgEvents_Event, ISelectionDlg2, INRTHelp {
    [DispId(1)]
    public virtual extern void Show([In] System.Int32 ParentWindow);
      public virtual extern event _ISelectionDlgEvents_OnOKEventHandler OnOK;
      public virtual extern event _ISelectionDlgEvents_OnCancelEventHandler OnCancel;
      public virtual extern event _ISelectionDlgEvents_OnInitDialogEventHandler OnInitDialog;
  }
}
