/*
 * Wraps the COM synchronize dialog registered under the Guid. Creating it makes the COM object,
 * Show at dispatch id 1 receives the parent window handle, and the three events are connected
 * through _ISynchronizeDlgEvents.
 */
using System;
using System.Runtime.InteropServices;

namespace LanbeTor {

  [ComSourceInterfaces("LanbeTor._ISynchronizeDlgEvents\0\0")]
  [ClassInterface(ClassInterfaceType.None)]
  [Guid("C86A9757-0499-11D3-AD2A-00C04F6803D0")]
  [TypeLibType(TypeLibTypeFlags.FCanCreate)]
  [ComImport()]
  public class SynchronizeDlgClass : ISynchronizeDlg, SynchronizeDlg, _ISynchronizeDlgEvents_Event, INRTHelp {
    [DispId(1)]
    public virtual extern void Show([In] System.Int32 ParentWindow);
      public virtual extern event _ISynchronizeDlgEvents_OnOKEventHandler OnOK;
      public virtual extern event _ISynchronizeDlgEvents_OnCancelEventHandler OnCancel;
      public virtual extern event _ISynchronizeDlgEvents_OnInitDialogEventHandler OnInitDialog;
  }
}
