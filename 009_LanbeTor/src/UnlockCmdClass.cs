/*
 * Binds the COM command registered under this Guid. Unlike the sink-based command classes, it
 * implements _ICommandEvents_Event and exposes its dialog notifications as events rather than as
 * OnOK and OnCancel methods.
 */
using System;
using System.Runtime.InteropServices;

namespace LanbeTor {

  [ComSourceInterfaces("LanbeTor._ICommandEvents\0\0")]
  [ClassInterface(ClassInterfaceType.None)]
  [Guid("CB019562-4D9C-11D2-A6E0-0060083A942D")]
  [TypeLibType(TypeLibTypeFlags.FCanCreate)]
  [ComImport()]
  public class UnlockCmdClass : ICommand, UnlockCmd, _ICommandEvents_Event, ICommand2 {
    [DispId(15)]
    public virtual extern void Initialize([In, MarshalAs(UnmanagedType.Interface)] ContextItems Context);
    [DispId(16)]
    public virtual extern void Update();
    [DispId(17)]
    public virtual extern void Execute();
      /// <summary>
      /// Handlers added with += are connected through the COM connection point for _ICommandEvents.
      /// There are two OK events, PreOnOK and PostOnOK, where the sink-based commands have a single
      /// OnOK method.
      /// </summary>
      public virtual extern event _ICommandEvents_PreOnOKEventHandler PreOnOK;
      public virtual extern event _ICommandEvents_PostOnOKEventHandler PostOnOK;
      public virtual extern event _ICommandEvents_OnCancelEventHandler OnCancel;
      public virtual extern event _ICommandEvents_OnInitDialogEventHandler OnInitDialog;
  }
}
