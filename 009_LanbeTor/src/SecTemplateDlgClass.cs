/*
 * Makes a COM dialog usable from .NET: new SecTemplateDlgClass() has the runtime create the COM
 * class registered under the Guid, Show receives the parent window handle as a 32-bit integer, and
 * OnOK, OnCancel and OnInitDialog are COM events that .NET handlers can subscribe to.
 */
using System;
using System.Runtime.InteropServices;

namespace LanbeTor {

  [ComSourceInterfaces("LanbeTor._ISecTemplateDlgEvents\0\0")]
  [ClassInterface(ClassInterfaceType.None)]
  [Guid("A81AC2D5-F286-11D2-AD21-00C04F6803D0")]
  [TypeLibType(TypeLibTypeFlags.FCanCreate)]
  [ComImport()]
  public class SecTemplateDlgClass : ISecTemplateDlg, SecTemplateDlg, _ISecTemplateDlgEvents_Event, INRTHelp {
    [DispId(1)]
    public virtual extern void Show([In] System.Int32 ParentWindow);
      public virtual extern event _ISecTemplateDlgEvents_OnOKEventHandler OnOK;
      public virtual extern event _ISecTemplateDlgEvents_OnCancelEventHandler OnCancel;
      public virtual extern event _ISecTemplateDlgEvents_OnInitDialogEventHandler OnInitDialog;
  }
}
