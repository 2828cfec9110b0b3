/*
 * Binds the COM command class with this Guid. Constructing SendDocLinkCmdClass creates that COM
 * object, and Initialize, Update, Execute and the three dialog callbacks all run inside it.
 */
using System;
using System.Runtime.InteropServices;

namespace LanbeTor {

  [ComSourceInterfaces("LanbeTor._ICommandEvents\0\0")]
  [ClassInterface(ClassInterfaceType.None)]
  [Guid("9C8B85CC-E85E-11D2-A6F0-0060083A942D")]
  [TypeLibType(TypeLibTypeFlags.FCanCreate)]
  [ComImport()]
  public class SendDocLinkCmdClass : ICommand, SendDocLinkCmd, ICommand2, ICommandCPSink {
    /// <summary>
    /// DispIds 15, 16 and 17 are the numbers that late-bound callers use to reach Initialize,
    /// Update and Execute through IDispatch.
    /// </summary>
    [DispId(15)]
    public virtual extern void Initialize([In, MarshalAs(UnmanagedType.Interface)] ContextItems Context);
    [DispId(16)]
    public virtual extern void Update();
    [DispId(17)]
    public virtual extern void Execute();
    public virtual extern void OnOK([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    public virtual extern void OnCancel([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
    public virtual extern void OnInitDialog([MarshalAs(UnmanagedType.IDispatch)] object pMyInterface);
  }
}
